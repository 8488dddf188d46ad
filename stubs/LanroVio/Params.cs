// STAND-IN for the engine's parameter store (part of the COM engine behind PRINEZOModelClass):
// names, types, defaults, limits, options, descriptions, grid categories and control kinds;
// profiles as plain "name=value" text; the property page as a plain modal WinForms dialog.
namespace LanroVio
{
    using System;
    using System.Collections.Generic;
    using System.Drawing;
    using System.Globalization;
    using System.IO;
    using System.Text;
    using System.Windows.Forms;

    /// <summary>Type codes GetParameterInfo reports.</summary>
    internal enum ParamType { Integer = 1, Double = 2, String = 3 }

    internal sealed class ParamDef
    {
        public int Id;
        public string Name;
        public ParamType Type;
        public object Default, Min, Max;
        /// <summary>1 directives, 2 resources/limits, 3 LP, 4 IP, 5 misc/results, 6 tolerances, 7 files, 8 MPS (the studio's eCategory).</summary>
        public int Category;
        /// <summary>0 hidden, 1 radio, 2 check box, 3 combo box, 4 edit box (the studio's eControl).</summary>
        public int Control;
        public string Description;
        public KeyValuePair<int, string>[] Options = new KeyValuePair<int, string>[0];
        public int StrLen { get { return Type == ParamType.String ? 255 : 0; } }
    }

    /// <summary>The parameter table and a set of values; thread-safe (the studio reads progress values from a timer thread).</summary>
    internal sealed class ParamStore
    {
        public static readonly List<ParamDef> Defs = new List<ParamDef>();
        static readonly Dictionary<string, ParamDef> ByName = new Dictionary<string, ParamDef>(StringComparer.OrdinalIgnoreCase);

        const int Unlimited = int.MaxValue;

        static void I(string n, int def, int min, int max, int cat, int ctrl, string d, params object[] opts)
        {
            Add(n, ParamType.Integer, def, min, max, cat, ctrl, d, opts);
        }
        static void D(string n, double def, double min, double max, int cat, int ctrl, string d)
        {
            Add(n, ParamType.Double, def, min, max, cat, ctrl, d, new object[0]);
        }
        static void S(string n, string def, int cat, int ctrl, string d)
        {
            Add(n, ParamType.String, def, "", "", cat, ctrl, d, new object[0]);
        }
        static void Add(string n, ParamType t, object def, object min, object max, int cat, int ctrl, string d, object[] opts)
        {
            ParamDef p = new ParamDef { Id = Defs.Count + 1, Name = n, Type = t, Default = def, Min = min, Max = max, Category = cat, Control = ctrl, Description = d };
            // A check box has two options, off and on: the studio's grid offers as many value columns as options.
            if (ctrl == 2 && opts.Length == 0) opts = new object[] { 0, "off", 1, "on" };
            List<KeyValuePair<int, string>> o = new List<KeyValuePair<int, string>>();
            for (int k = 0; k + 1 < opts.Length; k += 2) o.Add(new KeyValuePair<int, string>((int)opts[k], (string)opts[k + 1]));
            p.Options = o.ToArray();
            Defs.Add(p);
            ByName[n] = p;
        }

        static ParamStore()
        {
            const string keep = " Kept in profiles; the engine stand-in does not use it.";
            // 1 directives
            S("xminmx", "min", 1, 4, "Direction of the optimization: min or max.");
            I("xlpmip", 1, 0, 1, 1, 2, "1: integer columns are solved as integers (MIP); 0: only the LP relaxation is solved (glpsol --nomip).");
            // 2 resources and limits
            I("xmxtlp", 10000000, 0, Unlimited, 2, 4, "Time limit of the LP phase in minutes; values above 1920000 mean no limit.");
            I("xmxmin", 10000000, 0, Unlimited, 2, 4, "Time limit of the IP phase in minutes; values above 1920000 mean no limit.");
            I("xmiter", 0, 0, Unlimited, 2, 4, "Maximum number of simplex iterations in the LP phase; 0: no limit.");
            I("xfrite", 0, 0, Unlimited, 2, 4, "Break the LP phase after this many simplex iterations; 0: never.");
            I("xmxnod", 0, 0, Unlimited, 2, 4, "Maximum number of branch-and-bound nodes in the IP phase; 0: no limit.");
            I("xfrnds", 0, 0, Unlimited, 2, 4, "Break the IP phase after this many branch-and-bound nodes; 0: never.");
            I("xmxnen", 0, 0, Unlimited, 2, 4, "Maximum number of nonzeros of the constraint matrix the solver accepts; 0: no limit.");
            I("xmitip", 0, 0, Unlimited, 2, 0, "Iteration limit of the LP relaxations in the IP phase." + keep);
            I("xmxdsk", 0, 0, Unlimited, 2, 0, "Disk space limit." + keep);
            // 3 LP
            I("xlpmth", 0, 0, 2, 3, 3, "LP method.", 0, "primal simplex", 1, "dual simplex", 2, "interior point");
            I("xstart", 0, 0, 2, 3, 1, "Initial basis of the simplex method.", 0, "advanced basis", 1, "standard basis (all slacks)", 2, "Bixby's basis");
            I("xscale", 1, 0, 1, 3, 2, "1: scale the problem; 0: do not scale.");
            I("xpresl", 0, 0, 1, 3, 2, "1: use the LP presolver (no solution is reported for infeasible or unbounded problems); 0: do not.");
            I("xprice", 1, 0, 1, 3, 2, "1: steepest edge pricing; 0: textbook pricing.");
            // 4 IP
            I("xbrnch", 0, 0, 4, 4, 3, "Branching rule.", 0, "Driebeck-Tomlin heuristic", 1, "first fractional variable", 2, "last fractional variable", 3, "most fractional variable", 4, "hybrid pseudocost");
            I("xbtrck", 0, 0, 3, 4, 3, "Backtracking rule.", 0, "best local bound", 1, "depth first", 2, "breadth first", 3, "best projection");
            I("xcuts", 0, 0, 5, 4, 3, "Cutting planes.", 0, "none", 1, "Gomory mixed integer cuts", 2, "MIR cuts", 3, "mixed cover cuts", 4, "clique cuts", 5, "all cuts");
            I("xfpump", 0, 0, 1, 4, 2, "1: apply the feasibility pump heuristic.");
            I("xintop", 1, 0, 1, 4, 2, "1: use the MIP presolver; 0: do not.");
            // 6 tolerances
            D("xmipgp", 0.0, 0.0, 1.0, 6, 4, "Relative gap tolerance of the IP phase (0: solve to optimality).");
            // 7 files
            S("xfnlps", "", 7, 4, "File the LP solution is written to (empty: none).");
            S("xfnips", "", 7, 4, "File the IP solution is written to (empty: none).");
            S("xfnsta", "", 7, 4, "File the status of the optimization and the solver log are written to (empty: none).");
            S("xfnlog", "", 7, 4, "File the solver log is copied to (glpsol --log; empty: none).");
            S("xfnmps", "", 7, 4, "File the model is written to in free MPS before solving when xwrmps is 1.");
            S("xfnbai", "", 7, 0, "Basis input file." + keep);
            S("xfnbao", "", 7, 0, "Basis output file." + keep);
            S("xfnmsg", "", 7, 0, "Message file." + keep);
            S("xfnpro", "", 7, 0, "Profile file." + keep);
            S("xfnsav", "", 7, 0, "Save file." + keep);
            // 8 MPS
            I("xwrmps", 0, 0, 1, 8, 2, "1: write the model in free MPS to xfnmps before solving.");
            S("xobj", "", 8, 4, "Name of the objective row when reading MPS (empty: the first N row).");
            S("xrhs", "", 8, 4, "Name of the RHS set when reading MPS (empty: the first one).");
            S("xrange", "", 8, 4, "Name of the RANGES set when reading MPS (empty: the first one).");
            S("xbound", "", 8, 4, "Name of the BOUNDS set when reading MPS (empty: the first one).");
            // 5 misc, kept only
            I("xoutlv", 1, 0, 3, 5, 0, "Output level." + keep);
            I("xbatyp", 0, 0, Unlimited, 5, 0, "Basis type." + keep);
            I("xcbnnd", 0, 0, Unlimited, 5, 0, "Node buffer." + keep);
            I("xdata", 0, 0, Unlimited, 5, 0, "Data mode." + keep);
            I("xfrbas", 0, 0, Unlimited, 5, 0, "Basis save frequency." + keep);
            I("xfrlog", 0, 0, Unlimited, 5, 0, "Log frequency." + keep);
            I("ximrrw", 0, 0, Unlimited, 5, 0, "Row import mode." + keep);
            I("xmallc", 0, 0, Unlimited, 5, 0, "Memory allocation." + keep);
            I("xmmax", 0, 0, Unlimited, 5, 0, "Memory maximum." + keep);
            I("xmreal", 0, 0, Unlimited, 5, 0, "Real memory." + keep);
            // 5 progress and results (set by the solver)
            I("xiter", 0, 0, Unlimited, 5, 0, "Result: simplex iterations so far.");
            D("xlpfun", 0, double.MinValue, double.MaxValue, 5, 0, "Result: LP objective value so far.");
            I("xnif", 0, 0, Unlimited, 5, 0, "Result: number of infeasibilities of the current LP basis.");
            D("xlptim", 0, 0, double.MaxValue, 5, 0, "Result: time of the LP phase in seconds.");
            I("xnodes", 0, 0, Unlimited, 5, 0, "Result: branch-and-bound nodes so far.");
            D("xipfun", 0, double.MinValue, double.MaxValue, 5, 0, "Result: objective value of the best integer solution so far.");
            I("xnints", 0, 0, Unlimited, 5, 0, "Result: integer solutions found so far.");
            D("xcmgap", 0, 0, double.MaxValue, 5, 0, "Result: current relative gap of the IP phase in percent.");
            D("xzlbnd", 0, double.MinValue, double.MaxValue, 5, 0, "Result: lower bound of the waiting nodes.");
            D("xzubnd", 0, double.MinValue, double.MaxValue, 5, 0, "Result: upper bound of the waiting nodes.");
            D("xiptim", 0, 0, double.MaxValue, 5, 0, "Result: time of the IP phase in seconds.");
            D("xsipti", 0, 0, double.MaxValue, 5, 0, "Result: time in the IP phase when the best integer solution was found, in minutes.");
            D("xctime", 0, 0, double.MaxValue, 5, 0, "Result: total time of the optimization in minutes.");
        }

        readonly object gate = new object();
        readonly Dictionary<string, object> values = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);

        public ParamStore() { Reset(); }

        public void Reset()
        {
            lock (gate) { values.Clear(); foreach (ParamDef d in Defs) values[d.Name] = d.Default; }
        }

        public static ParamDef Def(string name)
        {
            ParamDef d;
            if (name == null || !ByName.TryGetValue(name.Trim(), out d)) throw new ArgumentException("Unknown parameter '" + name + "'.");
            return d;
        }

        public static ParamDef Def(int id)
        {
            if (id < 1 || id > Defs.Count) throw new ArgumentOutOfRangeException("ParameterID", "There is no parameter with ID " + id + ".");
            return Defs[id - 1];
        }

        public object Get(string name)
        {
            ParamDef d = Def(name);
            lock (gate) return values[d.Name];
        }

        public int GetInt(string name) { return (int)Get(name); }
        public double GetDouble(string name) { return (double)Get(name); }
        public string GetString(string name) { return (string)Get(name); }

        public void Set(string name, object value)
        {
            ParamDef d = Def(name);
            object v = Convert(d, value);
            lock (gate) values[d.Name] = v;
        }

        /// <summary>Sets a value the engine computed (progress and results), without checks.</summary>
        public void Put(string name, object value)
        {
            lock (gate) values[name] = value;
        }

        public Dictionary<string, object> Snapshot()
        {
            lock (gate) return new Dictionary<string, object>(values, StringComparer.OrdinalIgnoreCase);
        }

        public void Load(Dictionary<string, object> v)
        {
            lock (gate) { values.Clear(); foreach (KeyValuePair<string, object> kv in v) values[kv.Key] = kv.Value; }
        }

        /// <summary>Converts a value (a String parsed with InvariantCulture, or a number) to the parameter's type; throws when invalid.</summary>
        public static object Convert(ParamDef d, object value)
        {
            if (value == null || value is DBNull) throw new ArgumentException("No value given for parameter '" + d.Name + "'.");
            string text = value is IFormattable ? ((IFormattable)value).ToString(null, CultureInfo.InvariantCulture) : value.ToString();
            text = text.Trim();
            switch (d.Type)
            {
                case ParamType.String:
                {
                    if (text.Length > d.StrLen) throw new ArgumentException("The value of parameter '" + d.Name + "' is longer than " + d.StrLen + " characters.");
                    if (d.Name == "xminmx")
                    {
                        string l = text.ToLowerInvariant();
                        if (l == "minimize" || l == "minimise") l = "min";
                        if (l == "maximize" || l == "maximise") l = "max";
                        if (l != "min" && l != "max") throw new ArgumentException("Invalid value '" + text + "' for parameter 'xminmx': min or max expected.");
                        return l;
                    }
                    return text;
                }
                case ParamType.Integer:
                {
                    double v;
                    if (value is bool) v = (bool)value ? 1 : 0;
                    else if (!double.TryParse(text, NumberStyles.Float, CultureInfo.InvariantCulture, out v) || v != Math.Floor(v))
                        throw new ArgumentException("Invalid value '" + text + "' for parameter '" + d.Name + "': an integer is expected.");
                    if (v < (int)d.Min || v > (int)d.Max)
                        throw new ArgumentException("Value " + text + " of parameter '" + d.Name + "' is out of range [" + d.Min + ", " + d.Max + "].");
                    int i = (int)v;
                    if (d.Options.Length > 0 && Array.FindIndex(d.Options, o => o.Key == i) < 0)
                        throw new ArgumentException("Value " + text + " is not an option of parameter '" + d.Name + "'.");
                    return i;
                }
                default:
                {
                    double v;
                    if (!double.TryParse(text, NumberStyles.Float, CultureInfo.InvariantCulture, out v) || double.IsNaN(v))
                        throw new ArgumentException("Invalid value '" + text + "' for parameter '" + d.Name + "': a number is expected.");
                    if (v < (double)d.Min || v > (double)d.Max)
                        throw new ArgumentException("Value " + text + " of parameter '" + d.Name + "' is out of range [" + Format(d.Min) + ", " + Format(d.Max) + "].");
                    return v;
                }
            }
        }

        public static string Format(object v)
        {
            if (v is double) return ((double)v).ToString("R", CultureInfo.InvariantCulture);
            if (v is int) return ((int)v).ToString(CultureInfo.InvariantCulture);
            return v == null ? "" : v.ToString();
        }

        // ---------------------------------------------------------------- profiles

        /// <summary>Writes every parameter as "name=value", one a line, in ID order.</summary>
        public void WriteProfile(string file)
        {
            Dictionary<string, object> v = Snapshot();
            StringBuilder sb = new StringBuilder();
            sb.Append("* PRINEZO engine stand-in profile: name=value, one parameter a line\n");
            foreach (ParamDef d in Defs) sb.Append(d.Name).Append('=').Append(Format(v[d.Name])).Append('\n');
            File.WriteAllText(file, sb.ToString());
        }

        /// <summary>
        /// Replaces all parameters: the defaults, then the file's "name=value" lines (blank lines and
        /// lines starting with '*', '#', ';' or '[' are skipped). Nothing changes when the file has
        /// an error.
        /// </summary>
        public void ReadProfile(string file)
        {
            if (!File.Exists(file)) throw new FileNotFoundException("Could not open the profile '" + file + "'.", file);
            string[] lines = File.ReadAllLines(file);
            ParamStore tmp = new ParamStore();
            for (int i = 0; i < lines.Length; i++)
            {
                string s = lines[i].Trim();
                if (s.Length == 0 || s[0] == '*' || s[0] == '#' || s[0] == ';' || s[0] == '[') continue;
                int eq = s.IndexOf('=');
                try
                {
                    if (eq <= 0) throw new ArgumentException("'name=value' expected.");
                    tmp.Set(s.Substring(0, eq).Trim(), s.Substring(eq + 1).Trim());
                }
                catch (ArgumentException e)
                {
                    throw new InvalidDataException("Error in line " + (i + 1).ToString(CultureInfo.InvariantCulture) + " of profile " + Path.GetFileName(file) + ": " + e.Message);
                }
            }
            Load(tmp.Snapshot());
        }

        // ---------------------------------------------------------------- property page

        /// <summary>A plain modal dialog: one grid row per visible parameter; returns true when a value changed.</summary>
        public bool ShowDialog()
        {
            Dictionary<string, object> before = Snapshot();
            using (Form f = new Form())
            {
                f.Text = "PRINEZO engine parameters";
                f.StartPosition = FormStartPosition.CenterScreen;
                f.Size = new Size(820, 560);
                f.MinimizeBox = false;
                f.MaximizeBox = false;
                f.ShowInTaskbar = false;
                DataGridView g = new DataGridView();
                g.Dock = DockStyle.Fill;
                g.AllowUserToAddRows = false;
                g.AllowUserToDeleteRows = false;
                g.RowHeadersVisible = false;
                g.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill;
                g.Columns.Add("name", "Parameter");
                g.Columns.Add("value", "Value");
                g.Columns.Add("descr", "Description");
                g.Columns[0].ReadOnly = true;
                g.Columns[2].ReadOnly = true;
                g.Columns[0].FillWeight = 15;
                g.Columns[1].FillWeight = 25;
                g.Columns[2].FillWeight = 60;
                foreach (ParamDef d in Defs)
                {
                    if (d.Control == 0) continue;
                    string descr = d.Description;
                    foreach (KeyValuePair<int, string> o in d.Options) descr += " " + o.Key + " = " + o.Value + ";";
                    int r = g.Rows.Add(d.Name, Format(before[d.Name]), descr);
                    g.Rows[r].Tag = d;
                }
                Panel bottom = new Panel { Dock = DockStyle.Bottom, Height = 40 };
                Button ok = new Button { Text = "OK", Anchor = AnchorStyles.Right | AnchorStyles.Top, Size = new Size(80, 26) };
                Button cancel = new Button { Text = "Cancel", DialogResult = DialogResult.Cancel, Anchor = AnchorStyles.Right | AnchorStyles.Top, Size = new Size(80, 26) };
                bottom.Controls.Add(ok);
                bottom.Controls.Add(cancel);
                bottom.Layout += (s, e) =>
                {
                    cancel.Location = new Point(bottom.ClientSize.Width - 90, 7);
                    ok.Location = new Point(bottom.ClientSize.Width - 180, 7);
                };
                f.Controls.Add(g);
                f.Controls.Add(bottom);
                f.CancelButton = cancel;
                bool changed = false;
                ok.Click += (s, e) =>
                {
                    g.EndEdit();
                    ParamStore tmp = new ParamStore();
                    tmp.Load(before);
                    foreach (DataGridViewRow row in g.Rows)
                    {
                        ParamDef d = (ParamDef)row.Tag;
                        try { tmp.Set(d.Name, Normalize(row.Cells[1].Value as string ?? "", d)); }
                        catch (ArgumentException ex)
                        {
                            MessageBox.Show(f, ex.Message, f.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                            g.CurrentCell = row.Cells[1];
                            return;
                        }
                    }
                    Dictionary<string, object> after = tmp.Snapshot();
                    foreach (KeyValuePair<string, object> kv in after)
                        if (!Equals(kv.Value, before[kv.Key])) changed = true;
                    Load(after);
                    f.DialogResult = DialogResult.OK;
                };
                f.ShowDialog();
                return changed;
            }
        }

        static string Normalize(string s, ParamDef d)
        {
            return d.Type == ParamType.String ? s : s.Replace(',', '.');
        }
    }
}
