// STAND-IN for the engine's LINDO, Triplet and MPL readers and writers (part of the COM engine
// behind PRINEZOModelClass).
//
// Triplet layout (an engine-defined format; ReadModel/WriteModel with PRINEZOFileFormatType.Triplet):
//   * comment                      lines starting with '*' or '#' are comments; blank lines are skipped
//   NAME <model name>              optional
//   SENSE MIN|MAX                  optional (default MIN); sets the parameter xminmx
//   OBJECTIVE <name> [<constant>]  optional (default name "obj", constant 0)
//   ROWS <m>
//   <i> <name> <lower> <upper>     i = 1..m in order: the constraint rows and their activity bounds
//   COLUMNS <n>
//   <j> <name> <lower> <upper> <C|I>   j = 1..n in order; I = integer column
//   NONZEROS <k>
//   <i> <j> <value>                the coefficient of column j in row i; row 0 is the objective
//   END
// Fields are separated by blanks (names hold no blanks); numbers use '.'; "inf", "-inf" or
// |value| >= 1e30 is infinite.
//
// LINDO (.ltx): MAX|MIN objective, SUBJECT TO (ST, S.T., SUCH THAT), constraints "[name)] expr
// rel expr" (one per line; a line ending in an operator or before the relation continues), END,
// then GIN/INT (name or count of first columns), FREE, SLB, SUB, TITLE; '!' starts a comment.
// Columns default to [0, inf); names are case-insensitive.
//
// MPL (.mpl), the plain linear part only: TITLE, [DECISION] VARIABLES, MODEL, MAX|MIN[IMIZE]
// [name =] expr; SUBJECT TO [name:] expr rel expr; BOUNDS, INTEGER, BINARY, FREE, END;
// statements end with ';'; '!' and { } are comments. Index sets, data, macros and sums are not read.
namespace LanroVio
{
    using System;
    using System.Collections.Generic;
    using System.Globalization;
    using System.IO;
    using System.Text;

    internal static class Formats
    {
        // ================================================================ Triplet

        public static LpModel ReadTriplet(string file)
        {
            string[] lines = LpModel.ReadLines(file);
            LpModel m = new LpModel();
            m.Name = Path.GetFileNameWithoutExtension(file);
            m.Maximize = false;
            int ln = 0, i;
            Func<string, ModelFormatException> Err = msg => new ModelFormatException(ln, file, msg);
            Func<string, double> Num = t => { double v; if (!LpModel.TryNumber(t, out v)) throw Err("'" + t + "' is not a number."); return v; };
            Func<string, int> Int = t => { int v; if (!int.TryParse(t, NumberStyles.Integer, CultureInfo.InvariantCulture, out v) || v < 0) throw Err("'" + t + "' is not a count or index."); return v; };
            string section = null;
            int expected = 0, seen = 0;
            bool ended = false;
            for (ln = 1; ln <= lines.Length && !ended; ln++)
            {
                string s = lines[ln - 1].Trim();
                if (s.Length == 0 || s[0] == '*' || s[0] == '#') continue;
                string[] t = s.Split(new[] { ' ', '\t' }, StringSplitOptions.RemoveEmptyEntries);
                string key = t[0].ToUpperInvariant();
                bool keyword = key == "ROWS" || key == "COLUMNS" || key == "NONZEROS" || key == "END";
                if (section != null && seen < expected && !keyword)
                {
                    seen++;
                    switch (section)
                    {
                        case "ROWS":
                            if (t.Length != 4) throw Err("a row needs: index name lower upper.");
                            if (Int(t[0]) != seen) throw Err("row index " + t[0] + " out of sequence (expected " + seen + ").");
                            m.Rows.Add(new LpRow { Name = t[1], Lo = Num(t[2]), Up = Num(t[3]) });
                            break;
                        case "COLUMNS":
                        {
                            if (t.Length != 5) throw Err("a column needs: index name lower upper C|I.");
                            if (Int(t[0]) != seen) throw Err("column index " + t[0] + " out of sequence (expected " + seen + ").");
                            string k = t[4].ToUpperInvariant();
                            if (k != "C" && k != "I") throw Err("column kind must be C or I, not '" + t[4] + "'.");
                            m.Cols.Add(new LpCol { Name = t[1], Lo = Num(t[2]), Up = Num(t[3]), IsInt = k == "I" });
                            break;
                        }
                        case "NONZEROS":
                        {
                            if (t.Length != 3) throw Err("a nonzero needs: row column value.");
                            int r = Int(t[0]), c = Int(t[1]);
                            double v = Num(t[2]);
                            if (r > m.Rows.Count) throw Err("row " + r + " does not exist.");
                            if (c < 1 || c > m.Cols.Count) throw Err("column " + c + " does not exist.");
                            LpCol col = m.Cols[c - 1];
                            if (r == 0) col.Cost = v;
                            else
                            {
                                if (col.Coefs.ContainsKey(r - 1)) throw Err("coefficient (" + r + ", " + c + ") given twice.");
                                if (v != 0) col.Coefs[r - 1] = v;
                            }
                            break;
                        }
                    }
                    continue;
                }
                if (section != null && seen < expected)
                    throw Err(section + " announces " + expected + " entries but has " + seen + ".");
                switch (key)
                {
                    case "NAME": m.Name = s.Substring(4).Trim(); break;
                    case "SENSE":
                        if (t.Length != 2) throw Err("SENSE needs MIN or MAX.");
                        if (t[1].ToUpperInvariant() == "MAX") m.Maximize = true;
                        else if (t[1].ToUpperInvariant() == "MIN") m.Maximize = false;
                        else throw Err("SENSE needs MIN or MAX, not '" + t[1] + "'.");
                        break;
                    case "OBJECTIVE":
                        if (t.Length < 2 || t.Length > 3) throw Err("OBJECTIVE needs a name and an optional constant.");
                        m.ObjName = t[1];
                        if (t.Length == 3) m.ObjConst = Num(t[2]);
                        break;
                    case "ROWS": case "COLUMNS": case "NONZEROS":
                        if (t.Length != 2) throw Err(key + " needs the number of entries.");
                        if (key == "ROWS" && (section != null)) throw Err("ROWS must come before COLUMNS and NONZEROS.");
                        if (key == "COLUMNS" && section != "ROWS") throw Err("COLUMNS must follow ROWS.");
                        if (key == "NONZEROS" && section != "COLUMNS") throw Err("NONZEROS must follow COLUMNS.");
                        section = key; expected = Int(t[1]); seen = 0;
                        break;
                    case "END":
                        if (section != "NONZEROS") throw Err("END before the NONZEROS section.");
                        ended = true;
                        break;
                    default: throw Err("unknown keyword '" + t[0] + "'.");
                }
            }
            if (!ended) { ln = lines.Length; throw Err("END missing."); }
            return m;
        }

        public static void WriteTriplet(LpModel m, string file, bool maximize)
        {
            StringBuilder sb = new StringBuilder();
            sb.Append("* Triplet model file written by the PRINEZO engine stand-in\n");
            sb.Append("* ROWS: index name lower upper; COLUMNS: index name lower upper C|I; NONZEROS: row column value (row 0 = objective)\n");
            sb.Append("NAME ").Append(m.Name).Append('\n');
            sb.Append("SENSE ").Append(maximize ? "MAX" : "MIN").Append('\n');
            sb.Append("OBJECTIVE ").Append(Plain(m.ObjName, "Triplet")).Append(' ').Append(LpModel.Num(m.ObjConst)).Append('\n');
            sb.Append("ROWS ").Append(m.Rows.Count).Append('\n');
            for (int i = 0; i < m.Rows.Count; i++)
                sb.Append(i + 1).Append(' ').Append(Plain(m.Rows[i].Name, "Triplet")).Append(' ').Append(LpModel.Num(m.Rows[i].Lo)).Append(' ').Append(LpModel.Num(m.Rows[i].Up)).Append('\n');
            sb.Append("COLUMNS ").Append(m.Cols.Count).Append('\n');
            int nz = 0;
            for (int j = 0; j < m.Cols.Count; j++)
            {
                LpCol c = m.Cols[j];
                sb.Append(j + 1).Append(' ').Append(Plain(c.Name, "Triplet")).Append(' ').Append(LpModel.Num(c.Lo)).Append(' ').Append(LpModel.Num(c.Up)).Append(c.IsInt ? " I" : " C").Append('\n');
                nz += c.Coefs.Count + (c.Cost != 0 ? 1 : 0);
            }
            sb.Append("NONZEROS ").Append(nz).Append('\n');
            for (int j = 0; j < m.Cols.Count; j++)
                if (m.Cols[j].Cost != 0) sb.Append("0 ").Append(j + 1).Append(' ').Append(LpModel.Num(m.Cols[j].Cost)).Append('\n');
            SortedDictionary<long, double> byRow = new SortedDictionary<long, double>();
            for (int j = 0; j < m.Cols.Count; j++)
                foreach (KeyValuePair<int, double> kv in m.Cols[j].Coefs) byRow[(long)kv.Key * 100000000L + j] = kv.Value;
            foreach (KeyValuePair<long, double> kv in byRow)
                sb.Append(kv.Key / 100000000L + 1).Append(' ').Append(kv.Key % 100000000L + 1).Append(' ').Append(LpModel.Num(kv.Value)).Append('\n');
            sb.Append("END\n");
            File.WriteAllText(file, sb.ToString());
        }

        static string Plain(string name, string format)
        {
            if (name.Length == 0 || name.IndexOfAny(new[] { ' ', '\t' }) >= 0)
                throw new InvalidOperationException("The name '" + name + "' cannot be written in " + format + " format (empty or holds blanks).");
            return name;
        }

        // ================================================================ tokens

        internal enum Tk { Num, Name, Op, Eol, Eof }

        internal struct Token
        {
            public Tk Kind;
            public string Text;
            public double Value;
            public int Line;
            public override string ToString() { return Kind == Tk.Eol ? "end of line" : Kind == Tk.Eof ? "end of file" : "'" + Text + "'"; }
        }

        const string NameStops = "+-<>=()!*/;:,{}\"";

        /// <summary>Splits text into numbers, names and operators; '!' comments to end of line, { } comments when braces is set.</summary>
        internal static List<Token> Tokenize(string text, bool braces, bool commaInNames, string file)
        {
            List<Token> r = new List<Token>();
            int line = 1, p = 0, n = text.Length;
            while (p < n)
            {
                char ch = text[p];
                if (ch == '\n') { r.Add(new Token { Kind = Tk.Eol, Text = "\n", Line = line }); line++; p++; continue; }
                if (char.IsWhiteSpace(ch)) { p++; continue; }
                if (ch == '!') { while (p < n && text[p] != '\n') p++; continue; }
                if (braces && ch == '{')
                {
                    int start = line;
                    while (p < n && text[p] != '}') { if (text[p] == '\n') line++; p++; }
                    if (p >= n) throw new ModelFormatException(start, file, "comment '{' is not closed.");
                    p++; continue;
                }
                if (char.IsDigit(ch) || (ch == '.' && p + 1 < n && char.IsDigit(text[p + 1])))
                {
                    int s = p;
                    while (p < n && char.IsDigit(text[p])) p++;
                    if (p < n && text[p] == '.') { p++; while (p < n && char.IsDigit(text[p])) p++; }
                    if (p < n && (text[p] == 'e' || text[p] == 'E'))
                    {
                        int q = p + 1;
                        if (q < n && (text[q] == '+' || text[q] == '-')) q++;
                        if (q < n && char.IsDigit(text[q]))
                        {
                            while (q < n && char.IsDigit(text[q])) q++;
                            if (q >= n || !IsNameChar(text[q], commaInNames) || text[q] == '.') p = q;
                        }
                    }
                    r.Add(new Token { Kind = Tk.Num, Text = text.Substring(s, p - s), Value = double.Parse(text.Substring(s, p - s), NumberStyles.Float, CultureInfo.InvariantCulture), Line = line });
                    continue;
                }
                if (IsNameChar(ch, commaInNames))
                {
                    int s = p;
                    while (p < n && IsNameChar(text[p], commaInNames)) p++;
                    r.Add(new Token { Kind = Tk.Name, Text = text.Substring(s, p - s), Line = line });
                    continue;
                }
                string two = p + 1 < n ? text.Substring(p, 2) : "";
                if (two == "<=" || two == ">=" || two == "=<" || two == "=>" || two == "->")
                {
                    r.Add(new Token { Kind = Tk.Op, Text = two, Line = line }); p += 2; continue;
                }
                r.Add(new Token { Kind = Tk.Op, Text = ch.ToString(), Line = line });
                p++;
            }
            r.Add(new Token { Kind = Tk.Eof, Text = "", Line = line });
            return r;
        }

        static bool IsNameChar(char c, bool commaInNames)
        {
            if (char.IsWhiteSpace(c)) return false;
            if (c == ',' ) return commaInNames;
            return NameStops.IndexOf(c) < 0;
        }

        internal static bool IsRel(Token t)
        {
            return t.Kind == Tk.Op && (t.Text == "<" || t.Text == "<=" || t.Text == "=<" || t.Text == ">" || t.Text == ">=" || t.Text == "=>" || t.Text == "=");
        }

        /// <summary>A linear expression: coefficients by column name (in first-use order) and a constant.</summary>
        internal sealed class LinExpr
        {
            public readonly List<string> Order = new List<string>();
            public readonly Dictionary<string, double> Coef = new Dictionary<string, double>(StringComparer.OrdinalIgnoreCase);
            public double Const;
            public void Add(string name, double v)
            {
                double o;
                if (Coef.TryGetValue(name, out o)) Coef[name] = o + v;
                else { Coef[name] = v; Order.Add(name); }
            }
        }

        /// <summary>
        /// Reads terms "[+|-] [number] [*] [name]" into e (scaled by sign) until a token that is not
        /// part of an expression. Stops at end of line unless the line ends in an operator.
        /// </summary>
        internal static void ParseExpr(List<Token> ts, ref int p, LinExpr e, double sign, string file, Func<string, bool> isKeyword)
        {
            bool first = true;
            while (true)
            {
                double s = 1;
                bool hadOp = false;
                while (ts[p].Kind == Tk.Op && (ts[p].Text == "+" || ts[p].Text == "-"))
                {
                    if (ts[p].Text == "-") s = -s;
                    hadOp = true; p++;
                    while (ts[p].Kind == Tk.Eol) p++;   // an operator at the end of a line continues the expression
                }
                if (!first && !hadOp) return;
                Token t = ts[p];
                if (t.Kind == Tk.Num)
                {
                    double v = t.Value; p++;
                    if (ts[p].Kind == Tk.Op && ts[p].Text == "*") { p++; }
                    if (ts[p].Kind == Tk.Name && (isKeyword == null || !isKeyword(ts[p].Text)))
                    {
                        e.Add(ts[p].Text, sign * s * v); p++;
                    }
                    else if (ts[p - 1].Kind == Tk.Op) throw new ModelFormatException(ts[p].Line, file, "a variable name is expected after '*', not " + ts[p] + ".");
                    else e.Const += sign * s * v;
                }
                else if (t.Kind == Tk.Name && (isKeyword == null || !isKeyword(t.Text)))
                {
                    p++;
                    if (ts[p].Kind == Tk.Op && ts[p].Text == "*" && ts[p + 1].Kind == Tk.Num) { e.Add(t.Text, sign * s * ts[p + 1].Value); p += 2; }
                    else e.Add(t.Text, sign * s);
                }
                else if (first && !hadOp) return;
                else throw new ModelFormatException(t.Line, file, "a number or variable is expected, not " + t + ".");
                first = false;
            }
        }

        /// <summary>Adds a constraint "lhs rel rhs" as a row, creating columns in first-use order.</summary>
        internal static void AddConstraint(LpModel m, Dictionary<string, int> cols, string rowName, LinExpr lhs, string rel, LinExpr rhs)
        {
            LinExpr e = new LinExpr();
            foreach (string n in lhs.Order) e.Add(n, lhs.Coef[n]);
            foreach (string n in rhs.Order) e.Add(n, -rhs.Coef[n]);
            double b = rhs.Const - lhs.Const;
            int r = m.Rows.Count;
            LpRow row = new LpRow { Name = rowName };
            switch (rel)
            {
                case "<": case "<=": case "=<": row.Up = b; break;
                case ">": case ">=": case "=>": row.Lo = b; break;
                default: row.Lo = b; row.Up = b; break;
            }
            m.Rows.Add(row);
            foreach (string n in e.Order)
            {
                int j = Column(m, cols, n);
                double v = e.Coef[n];
                if (v != 0) m.Cols[j].Coefs[r] = v;
            }
        }

        internal static int Column(LpModel m, Dictionary<string, int> cols, string name)
        {
            int j;
            if (!cols.TryGetValue(name, out j))
            {
                j = m.Cols.Count;
                cols[name] = j;
                m.Cols.Add(new LpCol { Name = name });
            }
            return j;
        }

        // ================================================================ LINDO

        static readonly string[] LindoStops = { "ST", "SUBJECT", "SUCH", "S.T.", "END" };

        public static LpModel ReadLindo(string file)
        {
            string[] lines = LpModel.ReadLines(file);
            LpModel m = new LpModel();
            m.Name = Path.GetFileNameWithoutExtension(file);
            m.ObjName = "OBJ";
            // TITLE lines are taken out before tokenizing (a title is free text)
            StringBuilder text = new StringBuilder();
            foreach (string l in lines)
            {
                string t = l.TrimStart();
                if (t.Length >= 5 && t.Substring(0, 5).ToUpperInvariant() == "TITLE" && (t.Length == 5 || char.IsWhiteSpace(t[5])))
                {
                    m.Name = t.Substring(5).Trim();
                    text.Append('\n');
                }
                else text.Append(l).Append('\n');
            }
            List<Token> ts = Tokenize(text.ToString(), false, true, file);
            Dictionary<string, int> cols = new Dictionary<string, int>(StringComparer.OrdinalIgnoreCase);
            Func<string, bool> kw = s => Array.IndexOf(LindoStops, s.ToUpperInvariant()) >= 0;
            int p = 0;
            Func<Token, string, ModelFormatException> Err = (t, msg) => new ModelFormatException(t.Line, file, msg);
            Action SkipEol = () => { while (ts[p].Kind == Tk.Eol) p++; };

            SkipEol();
            Token o = ts[p];
            string sense = o.Kind == Tk.Name ? o.Text.ToUpperInvariant() : "";
            if (sense == "MAX" || sense == "MAXIMIZE") m.Maximize = true;
            else if (sense == "MIN" || sense == "MINIMIZE") m.Maximize = false;
            else throw Err(o, "the model must start with MAX or MIN, not " + o + ".");
            p++;
            // optional "name)" after MAX/MIN
            if (ts[p].Kind != Tk.Eol && ts[p + 1].Kind == Tk.Op && ts[p + 1].Text == ")") { m.ObjName = ts[p].Text; p += 2; }
            LinExpr obj = new LinExpr();
            while (true)
            {
                SkipEol();
                if (ts[p].Kind == Tk.Eof) throw Err(ts[p], "SUBJECT TO or END missing.");
                if (ts[p].Kind == Tk.Name && kw(ts[p].Text)) break;
                int before = p;
                ParseExpr(ts, ref p, obj, 1, file, kw);
                if (p == before) throw Err(ts[p], "unexpected " + ts[p] + " in the objective.");
                if (ts[p].Kind != Tk.Eol && !(ts[p].Kind == Tk.Name && kw(ts[p].Text))) throw Err(ts[p], "unexpected " + ts[p] + " in the objective.");
            }
            foreach (string n in obj.Order) m.Cols[Column(m, cols, n)].Cost = obj.Coef[n];
            m.ObjConst = obj.Const;

            string word = ts[p].Text.ToUpperInvariant();
            if (word == "SUBJECT" || word == "SUCH")
            {
                p++;
                if (!(ts[p].Kind == Tk.Name && ts[p].Text.ToUpperInvariant() == (word == "SUBJECT" ? "TO" : "THAT")))
                    throw Err(ts[p], word + (word == "SUBJECT" ? " TO" : " THAT") + " expected.");
                p++;
            }
            else if (word == "ST" || word == "S.T.") p++;
            if (word != "END")
            {
                int rowNo = 2;
                while (true)
                {
                    SkipEol();
                    Token t = ts[p];
                    if (t.Kind == Tk.Eof) throw Err(t, "END missing.");
                    if (t.Kind == Tk.Name && t.Text.ToUpperInvariant() == "END") break;
                    string name = null;
                    if (ts[p + 1].Kind == Tk.Op && ts[p + 1].Text == ")" && (t.Kind == Tk.Name || t.Kind == Tk.Num))
                    {
                        name = t.Text; p += 2;
                    }
                    LinExpr lhs = new LinExpr(), rhs = new LinExpr();
                    ParseExpr(ts, ref p, lhs, 1, file, kw);
                    while (ts[p].Kind == Tk.Eol)
                    {
                        // the left side continues on the next line until the relation
                        int q = p;
                        while (ts[q].Kind == Tk.Eol) q++;
                        if (ts[q].Kind == Tk.Op && (ts[q].Text == "+" || ts[q].Text == "-")) { p = q; ParseExpr(ts, ref p, lhs, 1, file, kw); }
                        else if (IsRel(ts[q])) p = q;
                        else break;
                    }
                    if (!IsRel(ts[p])) throw Err(ts[p], "a relation (<=, >=, =) is expected, not " + ts[p] + ".");
                    string rel = ts[p].Text; p++;
                    int before = p;
                    ParseExpr(ts, ref p, rhs, 1, file, kw);
                    if (p == before) throw Err(ts[p], "a number or variable is expected, not " + ts[p] + ".");
                    if (ts[p].Kind != Tk.Eol && ts[p].Kind != Tk.Eof) throw Err(ts[p], "unexpected " + ts[p] + " after the constraint.");
                    if (lhs.Order.Count == 0 && rhs.Order.Count == 0) throw Err(t, "the constraint has no variables.");
                    if (name == null) name = "R" + rowNo.ToString(CultureInfo.InvariantCulture);
                    if (LpModel.FindByName(m.Rows, r => r.Name, name) >= 0) throw Err(t, "row name '" + name + "' used twice.");
                    AddConstraint(m, cols, name, lhs, rel, rhs);
                    rowNo++;
                }
            }
            p++;
            // after END: GIN, INT, FREE, SLB, SUB
            while (true)
            {
                SkipEol();
                Token t = ts[p];
                if (t.Kind == Tk.Eof) break;
                if (t.Kind != Tk.Name) throw Err(t, "a command (GIN, INT, FREE, SLB, SUB) is expected, not " + t + ".");
                string cmd = t.Text.ToUpperInvariant();
                p++;
                Token a = ts[p];
                if (cmd == "GIN" || cmd == "INT")
                {
                    List<int> which = new List<int>();
                    if (a.Kind == Tk.Num)
                    {
                        int k = (int)a.Value;
                        if (k < 0 || k > m.Cols.Count) throw Err(a, "there are only " + m.Cols.Count + " variables.");
                        for (int j = 0; j < k; j++) which.Add(j);
                    }
                    else if (a.Kind == Tk.Name) which.Add(Known(m, cols, a, file));
                    else throw Err(a, cmd + " needs a variable name or a count.");
                    foreach (int j in which)
                    {
                        m.Cols[j].IsInt = true;
                        if (cmd == "INT") { m.Cols[j].Lo = 0; m.Cols[j].Up = 1; }
                    }
                    p++;
                }
                else if (cmd == "FREE")
                {
                    if (a.Kind != Tk.Name) throw Err(a, "FREE needs a variable name.");
                    int j = Known(m, cols, a, file);
                    m.Cols[j].Lo = double.NegativeInfinity; m.Cols[j].Up = double.PositiveInfinity;
                    p++;
                }
                else if (cmd == "SLB" || cmd == "SUB")
                {
                    if (a.Kind != Tk.Name) throw Err(a, cmd + " needs a variable name and a value.");
                    int j = Known(m, cols, a, file);
                    p++;
                    double s = 1;
                    if (ts[p].Kind == Tk.Op && ts[p].Text == "-") { s = -1; p++; }
                    else if (ts[p].Kind == Tk.Op && ts[p].Text == "+") p++;
                    if (ts[p].Kind != Tk.Num) throw Err(ts[p], cmd + " needs a value, not " + ts[p] + ".");
                    double v = s * ts[p].Value;
                    if (v >= LpModel.Inf) v = double.PositiveInfinity; else if (v <= -LpModel.Inf) v = double.NegativeInfinity;
                    if (cmd == "SLB") m.Cols[j].Lo = v; else m.Cols[j].Up = v;
                    p++;
                }
                else throw Err(t, "unknown command '" + t.Text + "' after END.");
                if (ts[p].Kind != Tk.Eol && ts[p].Kind != Tk.Eof) throw Err(ts[p], "unexpected " + ts[p] + ".");
            }
            return m;
        }

        static int Known(LpModel m, Dictionary<string, int> cols, Token t, string file)
        {
            int j;
            if (!cols.TryGetValue(t.Text, out j)) throw new ModelFormatException(t.Line, file, "unknown variable '" + t.Text + "'.");
            return j;
        }

        public static void WriteLindo(LpModel m, string file, bool maximize)
        {
            foreach (LpCol c in m.Cols) LindoName(c.Name);
            StringBuilder sb = new StringBuilder();
            sb.Append("! LINDO model written by the PRINEZO engine stand-in\n");
            if (m.Name.Length > 0) sb.Append("TITLE ").Append(m.Name).Append('\n');
            sb.Append(maximize ? "MAX" : "MIN");
            List<KeyValuePair<int, double>> obj = new List<KeyValuePair<int, double>>();
            for (int j = 0; j < m.Cols.Count; j++) if (m.Cols[j].Cost != 0) obj.Add(new KeyValuePair<int, double>(j, m.Cols[j].Cost));
            if (obj.Count == 0 && m.Cols.Count > 0) obj.Add(new KeyValuePair<int, double>(0, 0));
            AppendTerms(sb, m, obj, m.ObjConst, 3);
            sb.Append('\n');
            sb.Append("SUBJECT TO\n");
            List<KeyValuePair<int, double>>[] rows = new List<KeyValuePair<int, double>>[m.Rows.Count];
            for (int i = 0; i < rows.Length; i++) rows[i] = new List<KeyValuePair<int, double>>();
            for (int j = 0; j < m.Cols.Count; j++)
                foreach (KeyValuePair<int, double> kv in m.Cols[j].Coefs) rows[kv.Key].Add(new KeyValuePair<int, double>(j, kv.Value));
            for (int i = 0; i < m.Rows.Count; i++)
            {
                LpRow r = m.Rows[i];
                if (LpModel.IsFree(r) || rows[i].Count == 0) continue;
                string name = RowLabel(r.Name);
                if (r.Lo == r.Up) Constraint(sb, m, name, rows[i], "=", r.Lo);
                else
                {
                    bool both = !double.IsInfinity(r.Lo) && !double.IsInfinity(r.Up);
                    if (!double.IsInfinity(r.Lo)) Constraint(sb, m, name, rows[i], ">=", r.Lo);
                    if (!double.IsInfinity(r.Up)) Constraint(sb, m, both ? name + "_R" : name, rows[i], "<=", r.Up);
                }
            }
            sb.Append("END\n");
            for (int j = 0; j < m.Cols.Count; j++)
            {
                LpCol c = m.Cols[j];
                bool binary = c.IsInt && c.Lo == 0 && c.Up == 1;
                if (!binary)
                {
                    if (double.IsNegativeInfinity(c.Lo)) sb.Append("FREE ").Append(c.Name).Append('\n');
                    else if (c.Lo != 0) sb.Append("SLB ").Append(c.Name).Append(' ').Append(LpModel.Num(c.Lo)).Append('\n');
                    if (!double.IsPositiveInfinity(c.Up)) sb.Append("SUB ").Append(c.Name).Append(' ').Append(LpModel.Num(c.Up)).Append('\n');
                }
                if (binary) sb.Append("INT ").Append(c.Name).Append('\n');
                else if (c.IsInt) sb.Append("GIN ").Append(c.Name).Append('\n');
            }
            File.WriteAllText(file, sb.ToString());
        }

        static string RowLabel(string name)
        {
            if (name.Length == 0 || name.IndexOfAny(new[] { ' ', '\t', ')', '!' }) >= 0)
                throw new InvalidOperationException("The row name '" + name + "' cannot be written in LINDO format.");
            return name;
        }

        static void LindoName(string name)
        {
            bool ok = name.Length > 0 && (char.IsLetter(name[0]) || name[0] == '_');
            foreach (char c in name) if (!IsNameChar(c, true)) ok = false;
            if (ok && Array.IndexOf(LindoStops, name.ToUpperInvariant()) >= 0) ok = false;
            if (!ok) throw new InvalidOperationException("The variable name '" + name + "' cannot be written in LINDO format.");
        }

        static void Constraint(StringBuilder sb, LpModel m, string name, List<KeyValuePair<int, double>> terms, string rel, double rhs)
        {
            sb.Append(' ').Append(name).Append(')');
            AppendTerms(sb, m, terms, 0, name.Length + 2);
            sb.Append(' ').Append(rel).Append(' ').Append(LpModel.Num(rhs)).Append('\n');
        }

        static void AppendTerms(StringBuilder sb, LpModel m, List<KeyValuePair<int, double>> terms, double constant, int lineLen)
        {
            bool first = true;
            Action<string> put = s =>
            {
                if (lineLen + s.Length > 76 && !first) { sb.Append('\n').Append("   "); lineLen = 3; }
                sb.Append(s); lineLen += s.Length;
            };
            foreach (KeyValuePair<int, double> kv in terms)
            {
                double v = kv.Value;
                string sign = v < 0 ? "-" : first ? "" : "+";
                double a = Math.Abs(v);
                string coef = a == 1 ? "" : LpModel.Num(a) + " ";
                put(" " + (sign.Length > 0 ? sign + " " : "") + coef + m.Cols[kv.Key].Name);
                first = false;
            }
            if (constant != 0) put(" " + (constant < 0 ? "- " : first ? "" : "+ ") + LpModel.Num(Math.Abs(constant)));
        }

        // ================================================================ MPL

        static readonly string[] MplUnsupported = { "INDEX", "INDEXES", "DATA", "MACRO", "MACROS", "SUM", "FOR", "DATAFILE", "STRING", "OPTIONS", "SEMICONT", "SOS1", "SOS2", "EXPORT", "IMPORT", "INCLUDE" };
        static readonly string[] MplSections = { "TITLE", "DECISION", "VARIABLES", "VARIABLE", "MODEL", "MAX", "MAXIMIZE", "MAXIMISE", "MIN", "MINIMIZE", "MINIMISE", "SUBJECT", "ST", "BOUNDS", "BOUND", "INTEGER", "BINARY", "FREE", "END" };

        public static LpModel ReadMpl(string file)
        {
            string text = string.Join("\n", LpModel.ReadLines(file));
            LpModel m = new LpModel();
            m.Name = Path.GetFileNameWithoutExtension(file);
            m.ObjName = "OBJ";
            m.Maximize = false;
            List<Token> all = Tokenize(text, true, false, file);
            List<Token> ts = all.FindAll(t => t.Kind != Tk.Eol);
            Dictionary<string, int> cols = new Dictionary<string, int>(StringComparer.OrdinalIgnoreCase);
            Func<Token, string, ModelFormatException> Err = (t, msg) => new ModelFormatException(t.Line, file, msg);
            Func<string, bool> kw = s => Array.IndexOf(MplSections, s.ToUpperInvariant()) >= 0 || Array.IndexOf(MplUnsupported, s.ToUpperInvariant()) >= 0;
            int p = 0;
            string section = null;
            bool objSeen = false;
            Func<string> Word = () => ts[p].Kind == Tk.Name ? ts[p].Text.ToUpperInvariant() : "";
            Action Semi = () =>
            {
                if (!(ts[p].Kind == Tk.Op && ts[p].Text == ";")) throw Err(ts[p], "';' expected, not " + ts[p] + ".");
                p++;
            };
            Func<Token, int> Var = t =>
            {
                int j;
                if (!cols.TryGetValue(t.Text, out j)) throw Err(t, "unknown variable '" + t.Text + "'.");
                return j;
            };
            while (ts[p].Kind != Tk.Eof)
            {
                Token t = ts[p];
                string w = Word();
                if (Array.IndexOf(MplUnsupported, w) >= 0)
                    throw Err(t, "'" + t.Text + "' is not supported: the engine stand-in reads only the plain linear part of MPL.");
                if (t.Kind == Tk.Op && t.Text == ";") { p++; continue; }
                switch (w)
                {
                    case "END": p++; while (ts[p].Kind == Tk.Op && ts[p].Text == ";") p++; if (ts[p].Kind != Tk.Eof) throw Err(ts[p], "text after END."); continue;
                    case "TITLE":
                        p++;
                        if (ts[p].Kind == Tk.Name) { m.Name = ts[p].Text; p++; }
                        Semi();
                        continue;
                    case "DECISION":
                        p++;
                        if (Word() != "VARIABLES" && Word() != "VARIABLE") throw Err(ts[p], "VARIABLES expected after DECISION.");
                        p++; section = "VARIABLES"; continue;
                    case "VARIABLES": case "VARIABLE": p++; section = "VARIABLES"; continue;
                    case "MODEL": p++; section = "MODEL"; continue;
                    case "SUBJECT":
                        p++;
                        if (Word() != "TO") throw Err(ts[p], "TO expected after SUBJECT.");
                        p++; section = "ST"; continue;
                    case "ST": p++; section = "ST"; continue;
                    case "BOUNDS": case "BOUND": p++; section = "BOUNDS"; continue;
                    case "INTEGER": case "BINARY": case "FREE":
                        p++;
                        if (Word() == "DECISION") p++;
                        if (Word() == "VARIABLES" || Word() == "VARIABLE") p++;
                        section = w; continue;
                    case "MAX": case "MAXIMIZE": case "MAXIMISE": case "MIN": case "MINIMIZE": case "MINIMISE":
                    {
                        if (objSeen) throw Err(t, "a second objective.");
                        objSeen = true;
                        m.Maximize = w.StartsWith("MAX", StringComparison.Ordinal);
                        p++;
                        if (ts[p].Kind == Tk.Name && ts[p + 1].Kind == Tk.Op && (ts[p + 1].Text == "=" || ts[p + 1].Text == ":"))
                        {
                            m.ObjName = ts[p].Text; p += 2;
                        }
                        LinExpr e = new LinExpr();
                        ParseExpr(ts, ref p, e, 1, file, kw);
                        Semi();
                        foreach (string n in e.Order) m.Cols[Column(m, cols, n)].Cost = e.Coef[n];
                        m.ObjConst = e.Const;
                        section = "MODEL";
                        continue;
                    }
                }
                switch (section)
                {
                    case "VARIABLES":
                        while (true)
                        {
                            if (ts[p].Kind != Tk.Name || kw(ts[p].Text)) throw Err(ts[p], "a variable name is expected, not " + ts[p] + ".");
                            Column(m, cols, ts[p].Text); p++;
                            if (ts[p].Kind == Tk.Op && ts[p].Text == "->") { p++; if (ts[p].Kind == Tk.Name) p++; }
                            if (ts[p].Kind == Tk.Op && ts[p].Text == ",") { p++; continue; }
                            break;
                        }
                        Semi();
                        break;
                    case "ST":
                    {
                        string name = null;
                        if (ts[p].Kind == Tk.Name && ts[p + 1].Kind == Tk.Op && ts[p + 1].Text == ":") { name = ts[p].Text; p += 2; }
                        else if (ts[p].Kind == Tk.Name && ts[p + 1].Kind == Tk.Op && ts[p + 1].Text == "->" && ts[p + 3].Kind == Tk.Op && ts[p + 3].Text == ":") { name = ts[p].Text; p += 4; }
                        LinExpr lhs = new LinExpr(), rhs = new LinExpr();
                        ParseExpr(ts, ref p, lhs, 1, file, kw);
                        if (!IsRel(ts[p])) throw Err(ts[p], "a relation (<=, >=, =) is expected, not " + ts[p] + ".");
                        string rel = ts[p].Text; p++;
                        int before = p;
                        ParseExpr(ts, ref p, rhs, 1, file, kw);
                        if (p == before) throw Err(ts[p], "a number or variable is expected, not " + ts[p] + ".");
                        Semi();
                        if (lhs.Order.Count == 0 && rhs.Order.Count == 0) throw Err(t, "the constraint has no variables.");
                        if (name == null) name = "C" + (m.Rows.Count + 1).ToString(CultureInfo.InvariantCulture);
                        if (LpModel.FindByName(m.Rows, r => r.Name, name) >= 0) throw Err(t, "constraint name '" + name + "' used twice.");
                        AddConstraint(m, cols, name, lhs, rel, rhs);
                        break;
                    }
                    case "BOUNDS":
                    {
                        // x rel c | c rel x | c rel x rel c
                        LinExpr a = new LinExpr(), b = new LinExpr();
                        ParseExpr(ts, ref p, a, 1, file, kw);
                        if (!IsRel(ts[p])) throw Err(ts[p], "a relation is expected in a bound, not " + ts[p] + ".");
                        string r1 = ts[p].Text; p++;
                        ParseExpr(ts, ref p, b, 1, file, kw);
                        if (IsRel(ts[p]))
                        {
                            string r2 = ts[p].Text; p++;
                            LinExpr c = new LinExpr();
                            ParseExpr(ts, ref p, c, 1, file, kw);
                            Bound(m, cols, t, file, a, r1, b);
                            Bound(m, cols, t, file, b, r2, c);
                        }
                        else Bound(m, cols, t, file, a, r1, b);
                        Semi();
                        break;
                    }
                    case "INTEGER": case "BINARY": case "FREE":
                        while (true)
                        {
                            if (ts[p].Kind != Tk.Name || kw(ts[p].Text)) throw Err(ts[p], "a variable name is expected, not " + ts[p] + ".");
                            int j = cols.ContainsKey(ts[p].Text) ? Var(ts[p]) : Column(m, cols, ts[p].Text);
                            LpCol c = m.Cols[j];
                            if (section == "INTEGER") c.IsInt = true;
                            else if (section == "BINARY") { c.IsInt = true; c.Lo = 0; c.Up = 1; }
                            else { c.Lo = double.NegativeInfinity; c.Up = double.PositiveInfinity; }
                            p++;
                            if (ts[p].Kind == Tk.Op && ts[p].Text == ",") { p++; continue; }
                            break;
                        }
                        Semi();
                        break;
                    default:
                        throw Err(t, "unexpected " + t + (section == null ? " (a section keyword such as MODEL, MAX or SUBJECT TO is expected)." : "."));
                }
            }
            if (!objSeen) throw new ModelFormatException(ts[ts.Count - 1].Line, file, "the model has no objective (MAX or MIN).");
            return m;
        }

        static void Bound(LpModel m, Dictionary<string, int> cols, Token at, string file, LinExpr left, string rel, LinExpr right)
        {
            LinExpr v = left.Order.Count == 1 && right.Order.Count == 0 ? left : right.Order.Count == 1 && left.Order.Count == 0 ? right : null;
            if (v == null) throw new ModelFormatException(at.Line, file, "a bound must relate one variable to a number.");
            string name = v.Order[0];
            double a = v.Coef[name];
            double c = v == left ? right.Const - left.Const : left.Const - right.Const;
            if (a == 0) throw new ModelFormatException(at.Line, file, "zero coefficient in a bound.");
            double val = c / a;
            bool upper = rel.Contains("<") ^ (v == right) ^ (a < 0);
            if (rel == "=") upper = false;
            int j = Column(m, cols, name);
            if (rel == "=") { m.Cols[j].Lo = val; m.Cols[j].Up = val; }
            else if (upper) m.Cols[j].Up = val;
            else m.Cols[j].Lo = val;
        }
    }
}
