// STAND-IN for the engine's model store (part of the COM engine behind PRINEZOModelClass):
// the model the engine keeps after a read - rows, columns, names, bounds, costs, coefficients,
// integer columns and the objective sense - and the MPS reader and writer.
namespace LanroVio
{
    using System;
    using System.Collections.Generic;
    using System.Globalization;
    using System.IO;
    using System.Text;

    /// <summary>A constraint row: lower and upper bound of its activity (infinite when absent).</summary>
    internal sealed class LpRow
    {
        public string Name;
        public double Lo = double.NegativeInfinity;
        public double Up = double.PositiveInfinity;
    }

    /// <summary>A column: bounds, objective cost, integrality and its coefficients by row index (0-based).</summary>
    internal sealed class LpCol
    {
        public string Name;
        public double Lo = 0.0;
        public double Up = double.PositiveInfinity;
        public double Cost;
        public bool IsInt;
        public SortedDictionary<int, double> Coefs = new SortedDictionary<int, double>();
    }

    /// <summary>The error a reader raises; the message carries "line n " for the studio's line marker.</summary>
    internal sealed class ModelFormatException : Exception
    {
        public readonly int Line;
        public ModelFormatException(int line, string file, string message)
            : base(line > 0
                ? "Error in line " + line.ToString(CultureInfo.InvariantCulture) + " of " + Path.GetFileName(file) + ": " + message
                : "Error in " + Path.GetFileName(file) + ": " + message)
        {
            Line = line;
        }
    }

    /// <summary>
    /// The model: constraint rows 1..Rows.Count and columns 1..Cols.Count (1-based to callers),
    /// the objective (name, the columns' costs and a constant) and its sense. The objective is not
    /// one of the rows.
    /// </summary>
    internal sealed class LpModel
    {
        public string Name = "";
        public string ObjName = "obj";
        public double ObjConst;
        /// <summary>Sense named by the file (LINDO, Triplet, MPL, MathProg, MPS OBJSENSE); null when the file names none.</summary>
        public bool? Maximize;
        public readonly List<LpRow> Rows = new List<LpRow>();
        public readonly List<LpCol> Cols = new List<LpCol>();

        public int NumberOfNZ
        {
            get { int n = 0; foreach (LpCol c in Cols) n += c.Coefs.Count; return n; }
        }

        public bool HasIntegers
        {
            get { foreach (LpCol c in Cols) if (c.IsInt) return true; return false; }
        }

        public LpModel Clone()
        {
            LpModel m = new LpModel();
            m.Name = Name; m.ObjName = ObjName; m.ObjConst = ObjConst; m.Maximize = Maximize;
            foreach (LpRow r in Rows) m.Rows.Add(new LpRow { Name = r.Name, Lo = r.Lo, Up = r.Up });
            foreach (LpCol c in Cols)
                m.Cols.Add(new LpCol { Name = c.Name, Lo = c.Lo, Up = c.Up, Cost = c.Cost, IsInt = c.IsInt, Coefs = new SortedDictionary<int, double>(c.Coefs) });
            return m;
        }

        /// <summary>Finds a row or column by name: exact match first, then ignoring case; -1 when none.</summary>
        public static int FindByName<T>(List<T> items, Func<T, string> name, string wanted)
        {
            for (int i = 0; i < items.Count; i++) if (string.Equals(name(items[i]), wanted, StringComparison.Ordinal)) return i;
            for (int i = 0; i < items.Count; i++) if (string.Equals(name(items[i]), wanted, StringComparison.OrdinalIgnoreCase)) return i;
            return -1;
        }

        /// <summary>Row activities A*x of the constraint rows for column values x (0-based arrays).</summary>
        public double[] RowActivities(double[] x)
        {
            double[] a = new double[Rows.Count];
            for (int j = 0; j < Cols.Count && j < x.Length; j++)
                foreach (KeyValuePair<int, double> kv in Cols[j].Coefs) a[kv.Key] += kv.Value * x[j];
            return a;
        }

        public double Objective(double[] x)
        {
            double z = ObjConst;
            for (int j = 0; j < Cols.Count && j < x.Length; j++) z += Cols[j].Cost * x[j];
            return z;
        }

        // ---------------------------------------------------------------- numbers

        internal const double Inf = 1e30;

        public static bool TryNumber(string s, out double v)
        {
            string t = s.Trim();
            string l = t.ToLowerInvariant();
            if (l == "inf" || l == "+inf" || l == "infinity" || l == "+infinity") { v = double.PositiveInfinity; return true; }
            if (l == "-inf" || l == "-infinity") { v = double.NegativeInfinity; return true; }
            if (!double.TryParse(t, NumberStyles.Float, CultureInfo.InvariantCulture, out v)) return false;
            if (v >= Inf) v = double.PositiveInfinity;
            else if (v <= -Inf) v = double.NegativeInfinity;
            return true;
        }

        /// <summary>Full precision, InvariantCulture; infinities as "inf" / "-inf".</summary>
        public static string Num(double v)
        {
            if (double.IsPositiveInfinity(v)) return "inf";
            if (double.IsNegativeInfinity(v)) return "-inf";
            if (v == 0) return "0";
            return v.ToString("R", CultureInfo.InvariantCulture);
        }

        /// <summary>A number in at most <paramref name="width"/> characters (fixed MPS fields).</summary>
        public static string Num(double v, int width)
        {
            string s = Num(v);
            for (int p = 15; s.Length > width && p > 0; p--)
                s = v.ToString("G" + p.ToString(CultureInfo.InvariantCulture), CultureInfo.InvariantCulture).Replace("E+0", "E+").Replace("E-0", "E-");
            return s;
        }

        // ---------------------------------------------------------------- MPS reader

        /// <summary>
        /// Reads fixed or free MPS: NAME, ROWS, COLUMNS (with 'MARKER' INTORG/INTEND), RHS, RANGES,
        /// BOUNDS (UP LO FX FR MI PL BV LI UI), OBJSENSE, ENDATA; '*' starts a comment line. Data
        /// lines are split at blanks; a line that does not split into a valid record is read by
        /// the fixed-format columns (names with blanks). The first N row is the objective (or the
        /// one named by objName); further N rows are dropped with their coefficients. Only the
        /// first RHS/RANGES/BOUNDS set is used unless a set name is given. Integer columns default
        /// to the bounds [0, inf). UP with a negative value on a column whose lower bound is 0
        /// makes the lower bound -inf.
        /// </summary>
        /// <param name="sourceRows">receives, for each row of the ROWS section in order, the
        /// index of the kept row, -1 for the objective and -2 for a dropped N row.</param>
        public static LpModel ReadMps(string file, string objName, string rhsName, string rangeName, string boundName, List<int> sourceRows)
        {
            string[] lines = ReadLines(file);
            LpModel m = new LpModel();
            m.Name = Path.GetFileNameWithoutExtension(file);
            Dictionary<string, int> rowIdx = new Dictionary<string, int>(StringComparer.Ordinal);   // >=0 row, -1 objective, -2 dropped
            Dictionary<string, int> colIdx = new Dictionary<string, int>(StringComparer.Ordinal);
            List<char> rowType = new List<char>();
            double[] rhs = null, range = null;
            bool[] hasRange = null;
            bool objFound = false, intMarker = false, ended = false;
            string section = null, firstRhs = null, firstRange = null, firstBound = null;
            int ln = 0;

            Func<string, ModelFormatException> Err = msg => new ModelFormatException(ln, file, msg);
            Func<string, double> Number = tok =>
            {
                double v;
                if (!TryNumber(tok, out v)) throw Err("'" + tok + "' is not a number.");
                return v;
            };
            Func<string, int> Row = name =>
            {
                int i;
                if (!rowIdx.TryGetValue(name, out i)) throw Err("row '" + name + "' is not defined in ROWS.");
                return i;
            };
            Func<string, int> Col = name =>
            {
                int j;
                if (!colIdx.TryGetValue(name, out j)) throw Err("column '" + name + "' is not defined in COLUMNS.");
                return j;
            };
            Action Finish = () =>
            {
                if (rhs == null)
                {
                    rhs = new double[m.Rows.Count]; range = new double[m.Rows.Count]; hasRange = new bool[m.Rows.Count];
                }
            };

            for (ln = 1; ln <= lines.Length; ln++)
            {
                string raw = lines[ln - 1].TrimEnd('\r', '\n');
                if (raw.Trim().Length == 0 || raw[0] == '*') continue;
                if (!char.IsWhiteSpace(raw[0]))
                {
                    string[] h = Split(raw);
                    string key = h[0].ToUpperInvariant();
                    switch (key)
                    {
                        case "NAME": m.Name = h.Length > 1 ? raw.Substring(raw.IndexOf(h[0], StringComparison.Ordinal) + 4).Trim() : m.Name; section = key; continue;
                        case "ROWS": case "COLUMNS": section = key; continue;
                        case "RHS": case "RANGES": case "BOUNDS": Finish(); section = key; continue;
                        case "OBJSENSE":
                            section = key;
                            if (h.Length > 1) { SetSense(m, h[1], Err); section = null; }
                            continue;
                        case "ENDATA": ended = true; break;
                        default: throw Err("unknown section '" + h[0] + "'.");
                    }
                    break;
                }
                if (section == null) throw Err("data record outside of a section.");
                string[] t = Split(raw);
                switch (section)
                {
                    case "NAME":
                        throw Err("data record outside of a section.");
                    case "OBJSENSE":
                        SetSense(m, t[0], Err);
                        break;
                    case "ROWS":
                    {
                        if (t.Length != 2) t = Fixed(raw, 2);
                        string type = t[0].ToUpperInvariant();
                        string name = t[1];
                        if (name.Length == 0) throw Err("row name missing.");
                        if (rowIdx.ContainsKey(name)) throw Err("row '" + name + "' defined twice.");
                        if (type == "N")
                        {
                            bool isObj = !objFound && (string.IsNullOrEmpty(objName) || string.Equals(objName, name, StringComparison.OrdinalIgnoreCase));
                            if (isObj) { objFound = true; m.ObjName = name; }
                            rowIdx[name] = isObj ? -1 : -2;
                            if (sourceRows != null) sourceRows.Add(isObj ? -1 : -2);
                        }
                        else if (type == "E" || type == "L" || type == "G")
                        {
                            rowIdx[name] = m.Rows.Count;
                            if (sourceRows != null) sourceRows.Add(m.Rows.Count);
                            m.Rows.Add(new LpRow { Name = name });
                            rowType.Add(type[0]);
                        }
                        else throw Err("unknown row type '" + t[0] + "'.");
                        break;
                    }
                    case "COLUMNS":
                    {
                        if (t.Length >= 3 && Unquote(t[1]).ToUpperInvariant() == "MARKER")
                        {
                            string mk = Unquote(t[t.Length - 1]).ToUpperInvariant();
                            if (mk == "INTORG") intMarker = true;
                            else if (mk == "INTEND") intMarker = false;
                            else throw Err("unknown marker '" + t[t.Length - 1] + "'.");
                            break;
                        }
                        if (!PairsValid(t, 1, rowIdx)) { string[] f = Fixed(raw, 5); if (PairsValid(f, 1, rowIdx)) t = f; }
                        if (!(t.Length == 3 || t.Length == 5)) throw Err("a COLUMNS record needs: column row value [row value].");
                        string cname = t[0];
                        int j;
                        if (!colIdx.TryGetValue(cname, out j))
                        {
                            j = m.Cols.Count;
                            colIdx[cname] = j;
                            m.Cols.Add(new LpCol { Name = cname, IsInt = intMarker });
                        }
                        for (int k = 1; k + 1 < t.Length; k += 2)
                        {
                            if (t[k].Length == 0) continue;
                            int r = Row(t[k]);
                            double v = Number(t[k + 1]);
                            if (r == -1) m.Cols[j].Cost = v;
                            else if (r >= 0)
                            {
                                if (m.Cols[j].Coefs.ContainsKey(r)) throw Err("coefficient of column '" + cname + "' in row '" + t[k] + "' given twice.");
                                if (v != 0) m.Cols[j].Coefs[r] = v;
                            }
                        }
                        break;
                    }
                    case "RHS":
                    case "RANGES":
                    {
                        // [set] row value [row value]
                        if (!PairsValid(t, t.Length % 2, rowIdx)) { string[] f = Fixed(raw, 5); if (PairsValid(f, 1, rowIdx)) t = f; }
                        int start = t.Length % 2 == 1 ? 1 : 0;
                        string set = start == 1 ? t[0] : "";
                        string wanted = section == "RHS" ? rhsName : rangeName;
                        if (!string.IsNullOrEmpty(wanted)) { if (!string.Equals(set, wanted, StringComparison.OrdinalIgnoreCase)) break; }
                        else if (section == "RHS") { if (firstRhs == null) firstRhs = set; else if (firstRhs != set) break; }
                        else { if (firstRange == null) firstRange = set; else if (firstRange != set) break; }
                        for (int k = start; k + 1 < t.Length; k += 2)
                        {
                            if (t[k].Length == 0) continue;
                            int r = Row(t[k]);
                            double v = Number(t[k + 1]);
                            if (section == "RHS")
                            {
                                if (r == -1) m.ObjConst = -v;
                                else if (r >= 0) rhs[r] = v;
                            }
                            else
                            {
                                if (r == -1) throw Err("RANGES entry for the objective row.");
                                if (r >= 0) { range[r] = v; hasRange[r] = true; }
                            }
                        }
                        break;
                    }
                    case "BOUNDS":
                    {
                        string bt = t[0].ToUpperInvariant();
                        bool needsValue = bt == "UP" || bt == "LO" || bt == "FX" || bt == "LI" || bt == "UI";
                        bool known = needsValue || bt == "FR" || bt == "MI" || bt == "PL" || bt == "BV";
                        if (!known) throw Err("unknown or unsupported bound type '" + t[0] + "'.");
                        string set, cname, val = null;
                        if (needsValue)
                        {
                            if (t.Length == 4 && IsNumber(t[3]) && colIdx.ContainsKey(t[2])) { set = t[1]; cname = t[2]; val = t[3]; }
                            else if (t.Length == 3 && IsNumber(t[2]) && colIdx.ContainsKey(t[1])) { set = ""; cname = t[1]; val = t[2]; }
                            else
                            {
                                string[] f = Fixed(raw, 4);
                                if (colIdx.ContainsKey(f[2])) { set = f[1]; cname = f[2]; val = f[3]; }
                                else if (t.Length == 4) { set = t[1]; cname = t[2]; val = t[3]; }
                                else throw Err("a BOUNDS record needs: type [set] column value.");
                            }
                        }
                        else
                        {
                            if (t.Length == 3 && colIdx.ContainsKey(t[2])) { set = t[1]; cname = t[2]; }
                            else if (t.Length == 4 && colIdx.ContainsKey(t[2]) && IsNumber(t[3])) { set = t[1]; cname = t[2]; }
                            else if (t.Length == 2 && colIdx.ContainsKey(t[1])) { set = ""; cname = t[1]; }
                            else
                            {
                                string[] f = Fixed(raw, 3);
                                if (colIdx.ContainsKey(f[2]) || t.Length != 3) { set = f[1]; cname = f[2]; }
                                else { set = t[1]; cname = t[2]; }
                            }
                        }
                        if (!string.IsNullOrEmpty(boundName)) { if (!string.Equals(set, boundName, StringComparison.OrdinalIgnoreCase)) break; }
                        else if (firstBound == null) firstBound = set;
                        else if (firstBound != set) break;
                        LpCol c = m.Cols[Col(cname)];
                        double v = val != null ? Number(val) : 0;
                        switch (bt)
                        {
                            case "UP": c.Up = v; if (v < 0 && c.Lo == 0) c.Lo = double.NegativeInfinity; break;
                            case "LO": c.Lo = v; break;
                            case "FX": c.Lo = v; c.Up = v; break;
                            case "FR": c.Lo = double.NegativeInfinity; c.Up = double.PositiveInfinity; break;
                            case "MI": c.Lo = double.NegativeInfinity; break;
                            case "PL": c.Up = double.PositiveInfinity; break;
                            case "BV": c.IsInt = true; c.Lo = 0; c.Up = 1; break;
                            case "LI": c.IsInt = true; c.Lo = v; break;
                            case "UI": c.IsInt = true; c.Up = v; break;
                        }
                        break;
                    }
                }
            }
            if (!ended) { ln = lines.Length; throw Err("ENDATA missing."); }
            Finish();
            for (int i = 0; i < m.Rows.Count; i++)
            {
                LpRow r = m.Rows[i];
                double b = rhs[i];
                switch (rowType[i])
                {
                    case 'E': r.Lo = b; r.Up = b; break;
                    case 'L': r.Up = b; break;
                    case 'G': r.Lo = b; break;
                }
                if (hasRange[i])
                {
                    double R = range[i];
                    switch (rowType[i])
                    {
                        case 'E': if (R >= 0) r.Up = b + R; else r.Lo = b + R; break;
                        case 'L': r.Lo = b - Math.Abs(R); break;
                        case 'G': r.Up = b + Math.Abs(R); break;
                    }
                }
            }
            return m;
        }

        static void SetSense(LpModel m, string word, Func<string, ModelFormatException> err)
        {
            string w = word.ToUpperInvariant();
            if (w == "MAX" || w == "MAXIMIZE" || w == "MAXIMISE") m.Maximize = true;
            else if (w == "MIN" || w == "MINIMIZE" || w == "MINIMISE") m.Maximize = false;
            else throw err("unknown objective sense '" + word + "'.");
        }

        internal static string[] ReadLines(string file)
        {
            if (!File.Exists(file)) throw new FileNotFoundException("Could not find the model file '" + file + "'.", file);
            return File.ReadAllLines(file);
        }

        static string[] Split(string s)
        {
            return s.Split(new[] { ' ', '\t' }, StringSplitOptions.RemoveEmptyEntries);
        }

        static string Unquote(string s)
        {
            return s.Trim('\'', '"');
        }

        /// <summary>"[name] row value [row value]" from position start on: known rows and numbers.</summary>
        static bool PairsValid(string[] t, int start, Dictionary<string, int> rows)
        {
            int n = t.Length - start;
            if (n != 2 && n != 4) return false;
            for (int k = start; k + 1 < t.Length; k += 2)
                if (!rows.ContainsKey(t[k]) || !IsNumber(t[k + 1])) return false;
            return true;
        }

        static bool IsNumber(string s)
        {
            double v;
            return TryNumber(s, out v);
        }

        /// <summary>Fixed MPS fields 1-6 (columns 2-3, 5-12, 15-22, 25-36, 40-47, 50-61), the first n of them.</summary>
        static string[] Fixed(string raw, int n)
        {
            int[,] f = { { 1, 2 }, { 4, 8 }, { 14, 8 }, { 24, 12 }, { 39, 8 }, { 49, 12 } };
            List<string> r = new List<string>();
            for (int k = 0; k < 6; k++)
            {
                int s = f[k, 0], l = f[k, 1];
                string v = s < raw.Length ? raw.Substring(s, Math.Min(l, raw.Length - s)).Trim() : "";
                r.Add(v);
            }
            // field 1 is the type (ROWS, BOUNDS); COLUMNS/RHS/RANGES records start at field 2
            if (n == 2) return new[] { r[0], r[1] };
            if (n == 5)
            {
                List<string> o = new List<string> { r[1], r[2], r[3] };
                if (r[4].Length > 0) { o.Add(r[4]); o.Add(r[5]); }
                return o.ToArray();
            }
            if (n == 4) return new[] { r[0], r[1], r[2], r[3] };
            return new[] { r[0], r[1], r[2] };
        }

        // ---------------------------------------------------------------- MPS writer

        /// <summary>
        /// Writes MPS. fixedFormat: the classic column layout with the model's names (each at most
        /// 8 characters, else throws "... longer than 8 characters."), an OBJSENSE section for a
        /// maximization and the objective constant as RHS of the objective row. Otherwise free MPS
        /// with generated names R1.., C1.. (the engine's own solve file; no sense, no constant).
        /// </summary>
        public void WriteMps(string file, bool fixedFormat, bool maximize)
        {
            WriteMps(file, fixedFormat, maximize, fixedFormat);
        }

        /// <summary>As above; ownNames false writes the generated names R1.., C1.., OBJ and neither sense nor constant.</summary>
        public void WriteMps(string file, bool fixedFormat, bool maximize, bool ownNames)
        {
            if (fixedFormat)
            {
                Check8(ObjName, "objective row");
                foreach (LpRow r in Rows) Check8(r.Name, "row");
                foreach (LpCol c in Cols) Check8(c.Name, "column");
            }
            Func<int, string> rn = i => ownNames ? Rows[i].Name : "R" + (i + 1).ToString(CultureInfo.InvariantCulture);
            Func<int, string> cn = j => ownNames ? Cols[j].Name : "C" + (j + 1).ToString(CultureInfo.InvariantCulture);
            string on = ownNames ? ObjName : "OBJ";
            Func<double, string> num = v => fixedFormat ? Num(v, 12) : Num(v);
            StringBuilder sb = new StringBuilder();
            Action<string, string, string, string, string, string> rec = (f1, f2, f3, f4, f5, f6) =>
            {
                if (fixedFormat)
                {
                    string line = " " + (f1 ?? "").PadRight(2) + " " + (f2 ?? "").PadRight(8) + "  " + (f3 ?? "").PadRight(8) + "  " + (f4 ?? "").PadLeft(12);
                    if (f5 != null) line += "   " + f5.PadRight(8) + "  " + f6.PadLeft(12);
                    sb.Append(line.TrimEnd()).Append('\n');
                }
                else
                {
                    StringBuilder l = new StringBuilder();
                    foreach (string s in new[] { f1, f2, f3, f4, f5, f6 }) if (!string.IsNullOrEmpty(s)) l.Append(' ').Append(s);
                    sb.Append(l).Append('\n');
                }
            };
            sb.Append("* Written by the PRINEZO engine stand-in (" + (fixedFormat ? "fixed" : "free") + " MPS)\n");
            sb.Append("NAME          ").Append(ownNames ? Name : "MODEL").Append('\n');
            if (ownNames && maximize) sb.Append("OBJSENSE\n    MAX\n");
            sb.Append("ROWS\n");
            rec("N", on, null, null, null, null);
            for (int i = 0; i < Rows.Count; i++)
            {
                LpRow r = Rows[i];
                string t = IsFree(r) ? "N" : r.Lo == r.Up ? "E" : double.IsNegativeInfinity(r.Lo) ? "L" : "G";
                rec(t, rn(i), null, null, null, null);
            }
            sb.Append("COLUMNS\n");
            bool inInt = false;
            for (int j = 0; j < Cols.Count; j++)
            {
                LpCol c = Cols[j];
                if (c.IsInt != inInt)
                {
                    rec(null, "MARKER", "'MARKER'", "", c.IsInt ? "'INTORG'" : "'INTEND'", "");
                    inInt = c.IsInt;
                }
                List<KeyValuePair<string, double>> e = new List<KeyValuePair<string, double>>();
                if (c.Cost != 0 || c.Coefs.Count == 0) e.Add(new KeyValuePair<string, double>(on, c.Cost));
                foreach (KeyValuePair<int, double> kv in c.Coefs) e.Add(new KeyValuePair<string, double>(rn(kv.Key), kv.Value));
                for (int k = 0; k < e.Count; k += 2)
                {
                    if (k + 1 < e.Count) rec(null, cn(j), e[k].Key, num(e[k].Value), e[k + 1].Key, num(e[k + 1].Value));
                    else rec(null, cn(j), e[k].Key, num(e[k].Value), null, null);
                }
            }
            if (inInt) rec(null, "MARKER", "'MARKER'", "", "'INTEND'", "");
            sb.Append("RHS\n");
            if (ownNames && ObjConst != 0) rec(null, "RHS", on, num(-ObjConst), null, null);
            for (int i = 0; i < Rows.Count; i++)
            {
                LpRow r = Rows[i];
                if (IsFree(r)) continue;
                double b = double.IsNegativeInfinity(r.Lo) ? r.Up : r.Lo;
                if (b != 0) rec(null, "RHS", rn(i), num(b), null, null);
            }
            bool rangesHeader = false;
            for (int i = 0; i < Rows.Count; i++)
            {
                LpRow r = Rows[i];
                if (double.IsInfinity(r.Lo) || double.IsInfinity(r.Up) || r.Lo == r.Up) continue;
                if (!rangesHeader) { sb.Append("RANGES\n"); rangesHeader = true; }
                rec(null, "RNG", rn(i), num(r.Up - r.Lo), null, null);
            }
            bool boundsHeader = false;
            Action<string, int, double?> bnd = (t, j, v) =>
            {
                if (!boundsHeader) { sb.Append("BOUNDS\n"); boundsHeader = true; }
                rec(t, "BND", cn(j), v.HasValue ? num(v.Value) : null, null, null);
            };
            for (int j = 0; j < Cols.Count; j++)
            {
                LpCol c = Cols[j];
                bool loInf = double.IsNegativeInfinity(c.Lo), upInf = double.IsPositiveInfinity(c.Up);
                if (loInf && upInf) { bnd("FR", j, null); continue; }
                if (c.Lo == c.Up) { bnd("FX", j, c.Lo); continue; }
                if (loInf) bnd("MI", j, null);
                else if (c.Lo != 0) bnd("LO", j, c.Lo);
                if (!upInf) bnd("UP", j, c.Up);
                else if (c.IsInt) bnd("PL", j, null);
            }
            sb.Append("ENDATA\n");
            File.WriteAllText(file, sb.ToString());
        }

        internal static bool IsFree(LpRow r)
        {
            return double.IsNegativeInfinity(r.Lo) && double.IsPositiveInfinity(r.Up);
        }

        static void Check8(string name, string what)
        {
            if (name.Length > 8)
                throw new InvalidOperationException("Cannot write MPS: the " + what + " name '" + name + "' is longer than 8 characters.");
        }
    }
}
