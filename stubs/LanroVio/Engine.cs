// STAND-IN for the engine's COM coclass LanroVio.PRINEZOModelClass (LanroVio/src/PRINEZOModelClass.cs):
// the members the studio calls - reading, checking, converting, debugging, parameters, results.
// Solving is in Solver.cs. Construction and the property setters never throw; numbers are read
// and written with InvariantCulture.
namespace LanroVio
{
    using System;
    using System.Collections.Generic;
    using System.Globalization;
    using System.IO;
    using System.Runtime.InteropServices;
    using System.Text;
    using System.Windows.Forms;

    public partial class PRINEZOModelClass
    {
        const string StandInVersion = "9.00";

        readonly object sync = new object();
        LpModel model = new LpModel();
        readonly ParamStore prm = new ParamStore();
        string amplBuffer = "";
        int amplMax = 2097152;
        string locMops = "", locAmpl = "", locMopsAmpl = "", locMathProg = "", mplDir = "";
        int mplErrLine;
        string mplErrMsg = "";

        // results of the last run (Solver.cs)
        PRINEZOSolverStatusTyp solverStatus = PRINEZOSolverStatusTyp.UndefinedSolverStatus;
        PRINEZOSolutionStatusTyp solutionStatus = PRINEZOSolutionStatusTyp.UndefinedSolutionStatus;
        string lastMessage = "";
        double lpObj, ipObj;
        double[] colLP = new double[0], colIP = new double[0];

        // ================================================================ reading

        public virtual void ReadModel(string FileName, PRINEZOFileFormatType eFileFormat)
        {
            FileName = Glpsol.Native(FileName);
            LpModel m;
            switch (eFileFormat)
            {
                case PRINEZOFileFormatType.MPS:
                    m = LpModel.ReadMps(FileName, prm.GetString("xobj"), prm.GetString("xrhs"), prm.GetString("xrange"), prm.GetString("xbound"), null);
                    break;
                case PRINEZOFileFormatType.Triplet: m = Formats.ReadTriplet(FileName); break;
                case PRINEZOFileFormatType.Lindo: m = Formats.ReadLindo(FileName); break;
                default: throw new ArgumentException("Unknown file format " + (int)eFileFormat + ".");
            }
            SetModel(m);
        }

        public virtual void ReadMPLModel(string FileName)
        {
            lock (sync) { mplErrLine = 0; mplErrMsg = ""; }
            LpModel m;
            try
            {
                m = Formats.ReadMpl(Glpsol.Native(FileName));
            }
            catch (ModelFormatException e)
            {
                lock (sync) { mplErrLine = e.Line; mplErrMsg = e.Message; }
                throw;
            }
            catch (FileNotFoundException e)
            {
                lock (sync) { mplErrLine = 0; mplErrMsg = e.Message; }
                throw;
            }
            SetModel(m);
        }

        public virtual void ReadMathProgModel(string MODFileName, [Optional] object DATFileName)
        {
            List<string> dats = new List<string>();
            string d = DATFileName as string;
            if (!string.IsNullOrEmpty(d)) dats.Add(d);
            Translate(MODFileName, dats, Glpsol.FromLocation(LocationOfMathProgDLL), "Could not find MathProg.DLL.");
        }

        public virtual void ReadAMPLModel(string MODFileName, ref object[] DATFileNames)
        {
            List<string> dats = new List<string>();
            if (DATFileNames != null)
                foreach (object o in DATFileNames)
                {
                    string d = o as string;
                    if (!string.IsNullOrEmpty(d)) dats.Add(d);
                }
            // The program found from LocationOfAMPLEXE is run with glpsol's MathProg options
            // (--math, -d), so AMPL files are read as GNU MathProg, which covers only part of the
            // AMPL language. A model that AMPL itself accepts can therefore fail here.
            Translate(MODFileName, dats, Glpsol.FromLocation(LocationOfAMPLEXE), "Could not find AMPL.EXE. Bad filename.");
        }

        /// <summary>glpsol --math mod [-d dat]... --check --wfreemps, then the written model is read back.</summary>
        void Translate(string mod, List<string> dats, string exe, string missing)
        {
            lock (sync) amplBuffer = "";
            if (exe == null) throw new FileNotFoundException(missing);
            string dir = Glpsol.TempDir();
            try
            {
                List<string> args = new List<string> { "--math", Glpsol.CopyIn(mod, dir, "model file") };
                foreach (string d in dats) { args.Add("-d"); args.Add(Glpsol.CopyIn(d, dir, "data file")); }
                string mps = "prinezo-translated.mps", glp = "prinezo-translated.glp";
                args.AddRange(new[] { "--check", "--wfreemps", mps, "--wglp", glp });
                int rc;
                string output = Glpsol.Run(exe, args, dir, null, null, out rc);
                List<string> errors = new List<string>();
                string shown = Glpsol.Clean(output, new[] { mps, glp }, errors);
                if (rc != 0 || !File.Exists(Path.Combine(dir, mps)) || !File.Exists(Path.Combine(dir, glp)))
                {
                    if (errors.Count > 0) shown = string.Join("\n", errors.ToArray()) + "\n\n" + shown;
                    SetBuffer(shown);
                    throw new InvalidOperationException(errors.Count > 0 ? errors[0] : "MathProg translation failed: " + Glpsol.LastLine(output));
                }
                SetBuffer(shown);
                LpModel m = Glpsol.ReadTranslated(dir, mps, glp, output, Path.GetFileNameWithoutExtension(Glpsol.Native(mod)), null);
                SetModel(m);
            }
            finally
            {
                Glpsol.Remove(dir);
            }
        }

        void SetBuffer(string s)
        {
            lock (sync) amplBuffer = s.Length > amplMax ? s.Substring(0, amplMax) : s;
        }

        /// <summary>Keeps a model that was read; its sense (when the file names one) goes to xminmx.</summary>
        void SetModel(LpModel m)
        {
            lock (sync)
            {
                if (job != null) throw new InvalidOperationException("The model cannot be replaced while an optimization is running.");
                model = m;
                if (m.Maximize.HasValue) prm.Set("xminmx", m.Maximize.Value ? "max" : "min");
                ClearResults();
            }
        }

        void ClearResults()
        {
            solverStatus = PRINEZOSolverStatusTyp.UndefinedSolverStatus;
            solutionStatus = PRINEZOSolutionStatusTyp.UndefinedSolutionStatus;
            lastMessage = "";
            lpObj = 0; ipObj = 0;
            colLP = new double[model.Cols.Count];
            colIP = new double[model.Cols.Count];
        }

        // ================================================================ model size and names

        public virtual int NumberOfRows { get { lock (sync) return model.Rows.Count; } }
        public virtual int NumberOfCols { get { lock (sync) return model.Cols.Count; } }
        public virtual int NumberOfNZ { get { lock (sync) return model.NumberOfNZ; } }
        public virtual int IsIPModel { get { lock (sync) return model.HasIntegers ? 1 : 0; } }

        public virtual string get_ColName(int Index)
        {
            lock (sync) return model.Cols[ColumnIndex(Index) - 1].Name;
        }

        public virtual int get_ColIndex(object ColName)
        {
            lock (sync) return ColumnIndex(ColName);
        }

        public virtual int get_RowIndex(object RowName)
        {
            lock (sync) return RowIndexOf(RowName);
        }

        /// <summary>A 1-based column number (range-checked) or the number of the column of that name.</summary>
        int ColumnIndex(object c)
        {
            return Lookup(c, model.Cols.Count, s => LpModel.FindByName(model.Cols, x => x.Name, s), "Column");
        }

        int RowIndexOf(object r)
        {
            return Lookup(r, model.Rows.Count, s => LpModel.FindByName(model.Rows, x => x.Name, s), "Row");
        }

        static int Lookup(object key, int count, Func<string, int> byName, string what)
        {
            if (key == null || key is DBNull || key is System.Reflection.Missing) throw new ArgumentException(what + " index missing.");
            string s = key as string;
            if (s != null)
            {
                int k = byName(s.Trim());
                if (k < 0) throw new ArgumentException(what + " '" + s + "' does not exist.");
                return k + 1;
            }
            double v;
            try { v = System.Convert.ToDouble(key, CultureInfo.InvariantCulture); }
            catch (Exception) { throw new ArgumentException(what + " index '" + key + "' is neither a number nor a name."); }
            if (v != Math.Floor(v) || v < 1 || v > count) throw new ArgumentException(what + " " + key + " does not exist (1.." + count + ").");
            return (int)v;
        }

        // ================================================================ converting and debugging

        public virtual void WriteModel(string FileName, PRINEZOFileFormatType eFileFormat)
        {
            FileName = Glpsol.Native(FileName);
            LpModel m;
            bool max;
            lock (sync) { m = model; max = prm.GetString("xminmx") == "max"; }
            switch (eFileFormat)
            {
                case PRINEZOFileFormatType.MPS: m.WriteMps(FileName, true, max); break;
                case PRINEZOFileFormatType.Triplet: Formats.WriteTriplet(m, FileName, max); break;
                case PRINEZOFileFormatType.Lindo: Formats.WriteLindo(m, FileName, max); break;
                default: throw new ArgumentException("Unknown file format " + (int)eFileFormat + ".");
            }
        }

        /// <summary>
        /// Gives every row and column whose name is longer than 8 characters, or holds characters
        /// other than letters, digits and '_', or does not start with a letter, a short name:
        /// C&lt;number&gt; for columns, R&lt;number&gt; for rows, OBJ for the objective (made unique).
        /// </summary>
        public virtual void AutoRenameVariables()
        {
            lock (sync)
            {
                if (job != null) throw new InvalidOperationException("Variables cannot be renamed while an optimization is running.");
                HashSet<string> used = new HashSet<string>(StringComparer.OrdinalIgnoreCase);
                foreach (LpCol c in model.Cols) if (ShortName(c.Name)) used.Add(c.Name);
                foreach (LpRow r in model.Rows) if (ShortName(r.Name)) used.Add(r.Name);
                if (ShortName(model.ObjName)) used.Add(model.ObjName);
                Func<string, string> unique = stem =>
                {
                    string n = stem;
                    for (int k = 1; used.Contains(n); k++) n = stem.Substring(0, Math.Min(stem.Length, 8 - 1 - k.ToString(CultureInfo.InvariantCulture).Length)) + "_" + k.ToString(CultureInfo.InvariantCulture);
                    used.Add(n);
                    return n;
                };
                if (!ShortName(model.ObjName)) model.ObjName = unique("OBJ");
                for (int j = 0; j < model.Cols.Count; j++)
                    if (!ShortName(model.Cols[j].Name)) model.Cols[j].Name = unique("C" + (j + 1).ToString(CultureInfo.InvariantCulture));
                for (int i = 0; i < model.Rows.Count; i++)
                    if (!ShortName(model.Rows[i].Name)) model.Rows[i].Name = unique("R" + (i + 1).ToString(CultureInfo.InvariantCulture));
            }
        }

        static bool ShortName(string n)
        {
            if (n.Length == 0 || n.Length > 8 || !char.IsLetter(n[0])) return false;
            foreach (char c in n) if (!(char.IsLetterOrDigit(c) || c == '_') || c > 127) return false;
            return true;
        }

        /// <summary>A text dump of rows StartRow..EndRow and columns StartCol..EndCol (numbers or names; omitted: all).</summary>
        public virtual void WriteDebugModel(string FileName, [Optional] object StartRow, [Optional] object EndRow, [Optional] object StartCol, [Optional] object EndCol)
        {
            LpModel m;
            bool max;
            lock (sync) { m = model; max = prm.GetString("xminmx") == "max"; }
            Func<object, bool> omitted = o => o == null || o is System.Reflection.Missing || o is DBNull;
            int r1, r2, c1, c2;
            lock (sync)
            {
                r1 = omitted(StartRow) ? 1 : RowIndexOf(StartRow);
                r2 = omitted(EndRow) ? m.Rows.Count : RowIndexOf(EndRow);
                c1 = omitted(StartCol) ? 1 : ColumnIndex(StartCol);
                c2 = omitted(EndCol) ? m.Cols.Count : ColumnIndex(EndCol);
            }
            StringBuilder sb = new StringBuilder();
            sb.AppendFormat(CultureInfo.InvariantCulture, "Debug dump of model '{0}'\n", m.Name);
            sb.AppendFormat(CultureInfo.InvariantCulture, "{0} rows, {1} columns, {2} nonzeros; objective '{3}' ({4}imize), constant {5}\n",
                m.Rows.Count, m.Cols.Count, m.NumberOfNZ, m.ObjName, max ? "max" : "min", LpModel.Num(m.ObjConst));
            sb.AppendFormat(CultureInfo.InvariantCulture, "Rows {0}..{1}, columns {2}..{3}\n\n", r1, r2, c1, c2);
            sb.Append("Rows\n");
            sb.AppendFormat(CultureInfo.InvariantCulture, "{0,7} {1,-16} {2,24} {3,24}\n", "Index", "Name", "Lower bound", "Upper bound");
            for (int i = r1; i <= r2; i++)
                sb.AppendFormat(CultureInfo.InvariantCulture, "{0,7} {1,-16} {2,24} {3,24}\n", i, m.Rows[i - 1].Name, LpModel.Num(m.Rows[i - 1].Lo), LpModel.Num(m.Rows[i - 1].Up));
            sb.Append("\nColumns\n");
            sb.AppendFormat(CultureInfo.InvariantCulture, "{0,7} {1,-16} {2,-4} {3,24} {4,24} {5,24}\n", "Index", "Name", "Type", "Lower bound", "Upper bound", "Cost");
            for (int j = c1; j <= c2; j++)
            {
                LpCol c = m.Cols[j - 1];
                sb.AppendFormat(CultureInfo.InvariantCulture, "{0,7} {1,-16} {2,-4} {3,24} {4,24} {5,24}\n", j, c.Name, c.IsInt ? "I" : "C", LpModel.Num(c.Lo), LpModel.Num(c.Up), LpModel.Num(c.Cost));
            }
            sb.Append("\nCoefficients\n");
            sb.AppendFormat(CultureInfo.InvariantCulture, "{0,7} {1,-16} {2,7} {3,-16} {4,24}\n", "Row", "Name", "Column", "Name", "Value");
            for (int j = c1; j <= c2; j++)
                foreach (KeyValuePair<int, double> kv in m.Cols[j - 1].Coefs)
                    if (kv.Key + 1 >= r1 && kv.Key + 1 <= r2)
                        sb.AppendFormat(CultureInfo.InvariantCulture, "{0,7} {1,-16} {2,7} {3,-16} {4,24}\n", kv.Key + 1, m.Rows[kv.Key].Name, j, m.Cols[j - 1].Name, LpModel.Num(kv.Value));
            File.WriteAllText(Glpsol.Native(FileName), sb.ToString());
        }

        // ================================================================ parameters

        public virtual int NumberOfParameters { get { return ParamStore.Defs.Count + 1; } }

        public virtual object get_Parameter(string ParameterName)
        {
            RefreshTimes();
            return prm.Get(ParameterName);
        }

        public virtual void set_Parameter(string ParameterName, object pVal)
        {
            prm.Set(ParameterName, pVal);
        }

        public virtual void GetParameterInfo(int ParameterID, out int Type, out string Name, out object Min, out object Max, out object Default, out object Value, out int StingLen, out int NumberOfOptions, out string bsDescription, out int lpCategory, out int lpControl)
        {
            ParamDef d = ParamStore.Def(ParameterID);
            Type = (int)d.Type;
            Name = d.Name;
            Min = d.Min;
            Max = d.Max;
            Default = d.Default;
            Value = prm.Get(d.Name);
            StingLen = d.StrLen;
            NumberOfOptions = d.Options.Length;
            bsDescription = d.Description;
            lpCategory = d.Category;
            lpControl = d.Control;
        }

        public virtual void GetParameterOption(int lParameterID, int lOptionID, out int lpOptionValue, out string bsOptionName)
        {
            ParamDef d = ParamStore.Def(lParameterID);
            if (lOptionID < 0 || lOptionID >= d.Options.Length)
                throw new ArgumentOutOfRangeException("lOptionID", "Parameter '" + d.Name + "' has no option " + lOptionID + ".");
            lpOptionValue = d.Options[lOptionID].Key;
            bsOptionName = d.Options[lOptionID].Value;
        }

        public virtual void ReadProfile(string ProfileName) { prm.ReadProfile(Glpsol.Native(ProfileName)); }

        public virtual void WriteProfile(string ProfileName) { prm.WriteProfile(Glpsol.Native(ProfileName)); }

        public virtual void ResetParameters() { prm.Reset(); }

        public virtual void ShowPropertyPage(ref int pbDirty)
        {
            if (prm.ShowDialog()) pbDirty = 1;
        }

        // ================================================================ settings and environment

        public virtual string AMPLOutputBuffer { get { lock (sync) return amplBuffer; } }

        public virtual int AMPLOutputBufferMaxSize
        {
            get { lock (sync) return amplMax; }
            set { lock (sync) amplMax = Math.Max(value, 1024); }
        }

        public virtual string LocationOfMOPSDLL { get { return locMops; } set { locMops = value ?? ""; } }
        public virtual string LocationOfAMPLEXE { get { return locAmpl; } set { locAmpl = value ?? ""; } }
        public virtual string LocationOfMOPSAMPLEXE { get { return locMopsAmpl; } set { locMopsAmpl = value ?? ""; } }
        public virtual string LocationOfMathProgDLL { get { return locMathProg; } set { locMathProg = value ?? ""; } }

        /// <summary>"PRNZ V9.00, GLPK 5.0 stand-in": a 6-character prefix, then the version d.dd, then a comma.</summary>
        public virtual string MOPSDLLVersion
        {
            get
            {
                string g = Glpsol.Version();
                return "PRNZ V" + StandInVersion + ", GLPK " + (g ?? "(glpsol not found)") + " stand-in";
            }
        }

        public virtual int IsMPLAvailable { get { return 1; } }
        public virtual string MPLWorkingDirectory { get { return mplDir; } set { mplDir = value ?? ""; } }
        public virtual int MPLErrorLine { get { lock (sync) return mplErrLine; } }
        public virtual string MPLErrorMessage { get { lock (sync) return mplErrMsg; } }

        // ================================================================ results

        public virtual PRINEZOSolverStatusTyp SolverStatus { get { lock (sync) return solverStatus; } }
        public virtual PRINEZOSolutionStatusTyp SolutionStatus { get { lock (sync) return solutionStatus; } }
        public virtual string LastSolverMessage { get { lock (sync) return lastMessage ?? ""; } }
        public virtual double LPObjFunctValue { get { lock (sync) return lpObj; } }
        public virtual double IPObjFunctValue { get { lock (sync) return ipObj; } }

        public virtual double get_ColLPSol(object Index)
        {
            lock (sync) { int j = ColumnIndex(Index); return j <= colLP.Length ? colLP[j - 1] : 0; }
        }

        public virtual double get_ColIPSol(object Index)
        {
            lock (sync) { int j = ColumnIndex(Index); return j <= colIP.Length ? colIP[j - 1] : 0; }
        }
    }
}
