// STAND-IN for the engine's solver (part of the COM engine behind PRINEZOModelClass): the model
// is written as free MPS and handed to GLPK's glpsol in a background process - first the LP
// (for an IP model: its relaxation, --nomip), then, for an IP model, the MIP. Progress parameters
// are updated from glpsol's output while it runs; results, solution files and the
// OptimizationFinished event follow on the engine's own thread.
namespace LanroVio
{
    using System;
    using System.Collections.Generic;
    using System.Diagnostics;
    using System.Globalization;
    using System.IO;
    using System.Text;
    using System.Text.RegularExpressions;
    using System.Threading;

    public partial class PRINEZOModelClass
    {
        const string Crucial = "Crucial error. Check SolverStatus() and LastSolverMessage() for details.";

        /// <summary>One optimization run.</summary>
        sealed class Job
        {
            public volatile bool Stop, Kill;
            public Process Proc;
            public readonly object ProcGate = new object();
            public readonly Stopwatch Total = new Stopwatch(), Lp = new Stopwatch(), Ip = new Stopwatch();
            public PRINEZOSolverStatusTyp? Limit;
            public string LimitText;
            public bool IpPhase;
            public double? Incumbent;
            public int IntSolutions;

            public void Attach(Process p)
            {
                lock (ProcGate) { Proc = p; }
                if (Stop) Terminate();
            }

            public void Terminate()
            {
                lock (ProcGate)
                {
                    try { if (Proc != null && !Proc.HasExited) Proc.Kill(); } catch (Exception) { }
                }
            }
        }

        Job job;

        public event _IMOPSModelEvents_OptimizationFinishedEventHandler OptimizationFinished;

        /// <summary>Starts the run and returns at once; OptimizationFinished follows on the engine's thread.</summary>
        public virtual void OptimizeAsync()
        {
            LpModel m;
            Dictionary<string, object> p;
            Job j;
            string exe;
            lock (sync)
            {
                if (job != null)
                {
                    lastMessage = "An optimization is already running.";
                    throw new InvalidOperationException(Crucial);
                }
                ClearResults();
                if (model.Cols.Count == 0)
                {
                    solverStatus = PRINEZOSolverStatusTyp.LPInputError;
                    lastMessage = "No model has been read.";
                    throw new InvalidOperationException(Crucial);
                }
                exe = Glpsol.OnPath();
                if (exe == null)
                {
                    solverStatus = PRINEZOSolverStatusTyp.LPInternalSystemError;
                    lastMessage = "glpsol (GLPK, Debian package glpk-utils), which the engine stand-in solves with, is not on the PATH.";
                    throw new InvalidOperationException(Crucial);
                }
                m = model.Clone();
                foreach (string n in new[] { "xiter", "xnif", "xnodes", "xnints" }) prm.Put(n, 0);
                foreach (string n in new[] { "xlpfun", "xlptim", "xipfun", "xcmgap", "xzlbnd", "xzubnd", "xiptim", "xsipti", "xctime" }) prm.Put(n, 0.0);
                p = prm.Snapshot();
                j = new Job();
                job = j;
            }
            Thread t = new Thread(() => Run(j, m, p, exe));
            t.IsBackground = true;
            t.Name = "PRINEZO engine";
            t.Start();
        }

        /// <summary>Ends the run; partial results are kept and OptimizationFinished is still raised.</summary>
        public virtual void StopOptimizeAsync()
        {
            Job j;
            lock (sync) j = job;
            if (j == null) return;
            j.Stop = true;
            j.Terminate();
        }

        /// <summary>Ends the run without OptimizationFinished (the model is being closed); nothing when idle.</summary>
        public virtual void KillThread()
        {
            Job j;
            lock (sync) j = job;
            if (j == null) return;
            j.Kill = true;
            j.Stop = true;
            j.Terminate();
        }

        void RefreshTimes()
        {
            Job j;
            lock (sync) j = job;
            if (j == null) return;
            prm.Put("xlptim", Secs(j.Lp));
            prm.Put("xiptim", Secs(j.Ip));
            prm.Put("xctime", Mins(j.Total));
        }

        static double Secs(Stopwatch w)
        {
            return Math.Round(w.Elapsed.TotalSeconds, 2);
        }

        /// <summary>xsipti and xctime are in minutes, as the studio's report reads them.</summary>
        static double Mins(Stopwatch w)
        {
            return Math.Round(w.Elapsed.TotalMinutes, 4);
        }

        // ================================================================ the run

        sealed class Outcome
        {
            public PRINEZOSolverStatusTyp Solver = PRINEZOSolverStatusTyp.UndefinedSolverStatus;
            public PRINEZOSolutionStatusTyp Solution = PRINEZOSolutionStatusTyp.UndefinedSolutionStatus;
            public string Message = "";
            public double LpObj, IpObj;
            public double[] LpX, LpRowDual, LpRedCost, IpX;
            public bool LpRan, IpRan;
            public readonly StringBuilder Log = new StringBuilder();
        }

        void Run(Job j, LpModel m, Dictionary<string, object> p, string exe)
        {
            Outcome o = new Outcome();
            bool max = (string)p["xminmx"] == "max";
            bool ip = m.HasIntegers && (int)p["xlpmip"] == 1;
            string dir = null;
            j.Total.Start();
            try
            {
                dir = Glpsol.TempDir();
                m.WriteMps(Path.Combine(dir, "model.mps"), false, max, false);
                if ((int)p["xwrmps"] == 1 && ((string)p["xfnmps"]).Length > 0) m.WriteMps(Glpsol.Native((string)p["xfnmps"]), false, max, true);
                int maxNz = (int)p["xmxnen"];
                if (maxNz > 0 && m.NumberOfNZ > maxNz)
                {
                    o.Solver = PRINEZOSolverStatusTyp.LPxmxnenExceeded;
                    o.Message = "The model has " + m.NumberOfNZ + " nonzeros, more than xmxnen = " + maxNz + ".";
                }
                else
                {
                    SolveLp(j, m, p, exe, dir, max, o);
                    if (ip && o.Solution == PRINEZOSolutionStatusTyp.LPOptimalSolution && o.Solver == PRINEZOSolverStatusTyp.LPFinished && !j.Stop)
                        SolveIp(j, m, p, exe, dir, max, o);
                }
            }
            catch (Exception e)
            {
                o.Solver = j.IpPhase ? PRINEZOSolverStatusTyp.IPInternalSystemError : PRINEZOSolverStatusTyp.LPInternalSystemError;
                o.Message = e.Message;
            }
            finally
            {
                Glpsol.Remove(dir);
            }
            j.Total.Stop();
            prm.Put("xlptim", Secs(j.Lp));
            prm.Put("xiptim", Secs(j.Ip));
            prm.Put("xctime", Mins(j.Total));
            if (o.LpRan) prm.Put("xlpfun", o.LpObj);
            if (o.IpRan && o.IpX != null) prm.Put("xipfun", o.IpObj);

            try
            {
                if (!j.Kill) WriteSolutionFiles(m, p, max, m.HasIntegers, o);
            }
            catch (Exception e)
            {
                o.Solver = ip ? PRINEZOSolverStatusTyp.IPOutputError : PRINEZOSolverStatusTyp.LPOutputError;
                o.Message = "The solution files could not be written: " + e.Message;
            }

            lock (sync)
            {
                solverStatus = o.Solver;
                solutionStatus = o.Solution;
                lastMessage = o.Message ?? "";
                lpObj = o.LpObj;
                ipObj = o.IpObj;
                if (model.Cols.Count == m.Cols.Count)
                {
                    colLP = o.LpX ?? new double[m.Cols.Count];
                    colIP = o.IpX ?? new double[m.Cols.Count];
                }
                job = null;
            }
            if (j.Kill) return;
            _IMOPSModelEvents_OptimizationFinishedEventHandler h = OptimizationFinished;
            if (h != null)
            {
                // as a COM event source would, the handlers' exceptions do not reach the engine
                foreach (Delegate d in h.GetInvocationList())
                {
                    try { ((_IMOPSModelEvents_OptimizationFinishedEventHandler)d)(); } catch (Exception) { }
                }
            }
        }

        static List<string> Common(Dictionary<string, object> p, bool max, string sol, int minutes)
        {
            List<string> a = new List<string> { "--freemps", "model.mps", max ? "--max" : "--min", "-w", sol };
            if (minutes <= 1920000) { a.Add("--tmlim"); a.Add((minutes * 60).ToString(CultureInfo.InvariantCulture)); }
            return a;
        }

        static void SimplexOptions(Dictionary<string, object> p, List<string> a, bool allowInterior)
        {
            int method = (int)p["xlpmth"];
            if (method == 2 && allowInterior) { a.Add("--interior"); return; }
            a.Add(method == 1 ? "--dual" : "--primal");
            a.Add(new[] { "--adv", "--std", "--bib" }[(int)p["xstart"]]);
            a.Add((int)p["xscale"] == 1 ? "--scale" : "--noscale");
            a.Add((int)p["xpresl"] == 1 ? "--presol" : "--nopresol");
            a.Add((int)p["xprice"] == 1 ? "--steep" : "--nosteep");
        }

        void SolveLp(Job j, LpModel m, Dictionary<string, object> p, string exe, string dir, bool max, Outcome o)
        {
            List<string> a = Common(p, max, "lp.sol", (int)p["xmxtlp"]);
            a.Add("--nomip");
            SimplexOptions(p, a, true);
            Phase(j, m, p, exe, dir, max, o, a, false);
        }

        void SolveIp(Job j, LpModel m, Dictionary<string, object> p, string exe, string dir, bool max, Outcome o)
        {
            j.IpPhase = true;
            List<string> a = Common(p, max, "ip.sol", (int)p["xmxmin"]);
            SimplexOptions(p, a, false);
            a.Add(new[] { "--drtom", "--first", "--last", "--mostf", "--pcost" }[(int)p["xbrnch"]]);
            a.Add(new[] { "--bestb", "--dfs", "--bfs", "--bestp" }[(int)p["xbtrck"]]);
            int cuts = (int)p["xcuts"];
            if (cuts > 0) a.Add(new[] { "", "--gomory", "--mir", "--cover", "--clique", "--cuts" }[cuts]);
            if ((int)p["xfpump"] == 1) a.Add("--fpump");
            a.Add((int)p["xintop"] == 1 ? "--intopt" : "--nointopt");
            double gap = (double)p["xmipgp"];
            if (gap > 0) { a.Add("--mipgap"); a.Add(gap.ToString("R", CultureInfo.InvariantCulture)); }
            Phase(j, m, p, exe, dir, max, o, a, true);
        }

        /// <summary>Runs glpsol with the arguments a for the LP phase or the IP phase, reads its
        /// solution and sets the solver status and message of that phase.</summary>
        void Phase(Job j, LpModel m, Dictionary<string, object> p, string exe, string dir, bool max, Outcome o, List<string> a, bool ip)
        {
            Stopwatch watch = ip ? j.Ip : j.Lp;
            int rc;
            watch.Start();
            string output = Glpsol.Run(exe, a, dir, l => Progress(j, l, p, max, m.ObjConst), j.Attach, out rc);
            watch.Stop();
            o.Log.Append("---- glpsol, ").Append(ip ? "IP" : "LP").Append(" phase: glpsol ").Append(string.Join(" ", a.ToArray())).Append('\n').Append(output).Append('\n');
            string sol = Path.Combine(dir, ip ? "ip.sol" : "lp.sol");
            bool haveSol = rc == 0 && File.Exists(sol);
            string incumbent = "";
            if (ip)
            {
                o.IpRan = true;
                o.Solution = PRINEZOSolutionStatusTyp.IPNoSolution;
                if (haveSol) ReadIpSolution(sol, m, o);
                else if (j.Incumbent.HasValue)
                    incumbent = " The best integer solution found had the objective value " + LpModel.Num(j.Incumbent.Value) + "; glpsol was ended before it gave its column values, so no IP solution is reported.";
            }
            else
            {
                o.LpRan = true;
                if (haveSol) ReadLpSolution(sol, m, o);
            }
            if (j.Stop)
            {
                o.Solver = ip ? PRINEZOSolverStatusTyp.IPOtherResourceLimitReached : PRINEZOSolverStatusTyp.LPOtherResourceLimitReached;
                o.Message = "Optimization stopped by the user." + incumbent;
            }
            else if (j.Limit.HasValue)
            {
                o.Solver = j.Limit.Value;
                o.Message = j.LimitText + incumbent;
            }
            else if (!haveSol)
            {
                o.Solver = ip ? PRINEZOSolverStatusTyp.IPGeneralError : PRINEZOSolverStatusTyp.LPGeneralError;
                o.Message = "glpsol failed (exit code " + rc + "): " + Glpsol.LastLine(output);
            }
            else if (output.Contains("TIME LIMIT EXCEEDED"))
            {
                o.Solver = ip ? PRINEZOSolverStatusTyp.IPxmxminReached : PRINEZOSolverStatusTyp.LPxmxtlpReached;
                string limit = ip ? "xmxmin" : "xmxtlp";
                o.Message = "The " + (ip ? "IP" : "LP") + " time limit " + limit + " (" + p[limit] + " minutes) was reached.";
            }
            else o.Solver = ip ? PRINEZOSolverStatusTyp.IPFinished : PRINEZOSolverStatusTyp.LPFinished;
            if (o.Message.Length == 0 && o.Solution != (ip ? PRINEZOSolutionStatusTyp.IPOptimalSolution : PRINEZOSolutionStatusTyp.LPOptimalSolution)) o.Message = Glpsol.LastLine(StatusLines(output));
        }

        /// <summary>glpsol's status lines (upper-case sentences such as "LP HAS NO PRIMAL FEASIBLE SOLUTION").</summary>
        static string StatusLines(string output)
        {
            StringBuilder sb = new StringBuilder();
            foreach (string l in output.Split('\n'))
                if (Regex.IsMatch(l, @"^[A-Z][A-Z ;]{8,}$")) sb.Append(l.Trim()).Append('\n');
            return sb.ToString();
        }

        // ---------------------------------------------------------------- glpsol's solution files

        /// <summary>"s bas m n pst dst obj" / "s ipt m n sst obj", "i row ...", "j col ..." (GLPK's plain text solution).</summary>
        static void ReadLpSolution(string file, LpModel m, Outcome o)
        {
            double[] x = new double[m.Cols.Count], rc = new double[m.Cols.Count];
            List<double> duals = new List<double>();
            string kind = null;
            string pst = "u", dst = "u";
            foreach (string line in File.ReadAllLines(file))
            {
                string[] t = line.Split(new[] { ' ' }, StringSplitOptions.RemoveEmptyEntries);
                if (t.Length == 0) continue;
                if (t[0] == "s" && t.Length >= 6)
                {
                    kind = t[1];
                    if (kind == "bas" && t.Length >= 7) { pst = t[4]; dst = t[5]; }
                    else if (kind == "ipt") { pst = t[4]; dst = t[4]; }
                }
                else if (t[0] == "i")
                {
                    duals.Add(D(t[t.Length - 1]));
                }
                else if (t[0] == "j")
                {
                    int k = int.Parse(t[1], CultureInfo.InvariantCulture) - 1;
                    if (k < 0 || k >= x.Length) continue;
                    if (kind == "bas") { x[k] = D(t[3]); rc[k] = D(t[4]); }
                    else { x[k] = D(t[2]); rc[k] = D(t[3]); }
                }
            }
            // glpsol drops free rows: the i lines are the non-free rows in order
            double[] rowDual = new double[m.Rows.Count];
            int q = 0;
            for (int i = 0; i < m.Rows.Count && q < duals.Count; i++) if (!LpModel.IsFree(m.Rows[i])) rowDual[i] = duals[q++];
            if (kind == "ipt")
            {
                o.Solution = pst == "o" ? PRINEZOSolutionStatusTyp.LPOptimalSolution
                    : pst == "n" || pst == "i" ? PRINEZOSolutionStatusTyp.LPInfeasible
                    : PRINEZOSolutionStatusTyp.UndefinedSolutionStatus;
            }
            else if (pst == "f" && dst == "f") o.Solution = PRINEZOSolutionStatusTyp.LPOptimalSolution;
            else if (pst == "n") o.Solution = PRINEZOSolutionStatusTyp.LPInfeasible;
            else if (pst == "f" && dst == "n") o.Solution = PRINEZOSolutionStatusTyp.LPUnbounded;
            else if (pst == "f") o.Solution = PRINEZOSolutionStatusTyp.LPOnlyPrimalFeasible;
            else if (dst == "f") o.Solution = PRINEZOSolutionStatusTyp.LPOnlyDualFeasible;
            else o.Solution = PRINEZOSolutionStatusTyp.UndefinedSolutionStatus;
            if (o.Solution != PRINEZOSolutionStatusTyp.UndefinedSolutionStatus)
            {
                o.LpX = x; o.LpRedCost = rc; o.LpRowDual = rowDual;
                o.LpObj = m.Objective(x);
            }
        }

        /// <summary>"s mip m n st obj", "j col value".</summary>
        static void ReadIpSolution(string file, LpModel m, Outcome o)
        {
            double[] x = new double[m.Cols.Count];
            string st = "u";
            foreach (string line in File.ReadAllLines(file))
            {
                string[] t = line.Split(new[] { ' ' }, StringSplitOptions.RemoveEmptyEntries);
                if (t.Length == 0) continue;
                if (t[0] == "s" && t.Length >= 6) st = t[4];
                else if (t[0] == "j" && t.Length >= 3)
                {
                    int k = int.Parse(t[1], CultureInfo.InvariantCulture) - 1;
                    if (k >= 0 && k < x.Length) x[k] = D(t[2]);
                }
            }
            if (st == "o" || st == "f")
            {
                o.Solution = st == "o" ? PRINEZOSolutionStatusTyp.IPOptimalSolution : PRINEZOSolutionStatusTyp.IPSubOptimalSolution;
                o.IpX = x;
                o.IpObj = m.Objective(x);
            }
            else o.Solution = PRINEZOSolutionStatusTyp.IPNoSolution;
        }

        static double D(string s)
        {
            return double.Parse(s, NumberStyles.Float, CultureInfo.InvariantCulture);
        }

        // ---------------------------------------------------------------- progress from glpsol's output

        static readonly Regex LpLine = new Regex(@"^(?<feas>[\s*]*)(?<it>\d+):\s+obj\s*=\s*(?<obj>[-+0-9.eE]+)(?:.*\((?<nif>\d+)\))?");
        static readonly Regex MipLine = new Regex(@"^\+\s*(?<it>\d+):\s+(?:mip\s*=\s*(?<inc>not found yet|[-+0-9.eE]+)|(?<new>>>>>>)\s*(?<inc2>[-+0-9.eE]+))\s+(?:<=|>=)\s+(?<bnd>tree is empty|[-+0-9.eEinf]+)\s*(?:(?<gap>[0-9.]+)%)?\s*\((?<a>\d+);\s*(?<b>\d+)\)");
        static readonly Regex HeurLine = new Regex(@"^Solution found by heuristic:\s*(?<v>[-+0-9.eE]+)");

        void Progress(Job j, string line, Dictionary<string, object> p, bool max, double c)
        {
            CultureInfo ic = CultureInfo.InvariantCulture;
            double v;
            Match m;
            if (!j.IpPhase)
            {
                m = LpLine.Match(line);
                if (!m.Success) return;
                int it = int.Parse(m.Groups["it"].Value, ic);
                prm.Put("xiter", it);
                if (double.TryParse(m.Groups["obj"].Value, NumberStyles.Float, ic, out v)) prm.Put("xlpfun", v + c);
                prm.Put("xnif", m.Groups["feas"].Value.Contains("*") || !m.Groups["nif"].Success ? 0 : int.Parse(m.Groups["nif"].Value, ic));
                prm.Put("xlptim", Secs(j.Lp));
                prm.Put("xctime", Mins(j.Total));
                Check(j, it, (int)p["xmiter"], PRINEZOSolverStatusTyp.LPxmiterReached, "The LP iteration limit xmiter");
                Check(j, it, (int)p["xfrite"], PRINEZOSolverStatusTyp.LPxfriteReached, "The LP break after xfrite");
                return;
            }
            m = HeurLine.Match(line);
            if (m.Success && double.TryParse(m.Groups["v"].Value, NumberStyles.Float, ic, out v))
            {
                Incumbent(j, v + c);
                return;
            }
            m = MipLine.Match(line);
            if (!m.Success) return;
            prm.Put("xiter", int.Parse(m.Groups["it"].Value, ic));
            string inc = m.Groups["new"].Success ? m.Groups["inc2"].Value : m.Groups["inc"].Value;
            if (double.TryParse(inc, NumberStyles.Float, ic, out v)) Incumbent(j, v + c);
            double bound;
            if (double.TryParse(m.Groups["bnd"].Value, NumberStyles.Float, ic, out bound))
            {
                bound += c;
                double incumbent = j.Incumbent ?? (max ? double.NegativeInfinity : double.PositiveInfinity);
                prm.Put("xzlbnd", max ? incumbent : bound);
                prm.Put("xzubnd", max ? bound : incumbent);
            }
            if (m.Groups["gap"].Success && double.TryParse(m.Groups["gap"].Value, NumberStyles.Float, ic, out v)) prm.Put("xcmgap", v);
            int nodes = int.Parse(m.Groups["a"].Value, ic) + int.Parse(m.Groups["b"].Value, ic);
            prm.Put("xnodes", nodes);
            prm.Put("xiptim", Secs(j.Ip));
            prm.Put("xctime", Mins(j.Total));
            Check(j, nodes, (int)p["xmxnod"], PRINEZOSolverStatusTyp.IPxmxnodReached, "The IP node limit xmxnod");
            Check(j, nodes, (int)p["xfrnds"], PRINEZOSolverStatusTyp.IPxfrndsReached, "The IP break after xfrnds");
        }

        void Incumbent(Job j, double v)
        {
            if (j.Incumbent.HasValue && j.Incumbent.Value == v) return;
            j.Incumbent = v;
            j.IntSolutions++;
            prm.Put("xipfun", v);
            prm.Put("xnints", j.IntSolutions);
            prm.Put("xsipti", Mins(j.Ip));
        }

        static void Check(Job j, int count, int limit, PRINEZOSolverStatusTyp status, string what)
        {
            if (limit <= 0 || count < limit || j.Limit.HasValue) return;
            j.Limit = status;
            j.LimitText = what + " (" + limit + ") was reached.";
            j.Terminate();
        }

        // ---------------------------------------------------------------- solution files (free layout)

        void WriteSolutionFiles(LpModel m, Dictionary<string, object> p, bool max, bool ip, Outcome o)
        {
            string lps = Glpsol.Native((string)p["xfnlps"]), ips = Glpsol.Native((string)p["xfnips"]), sta = Glpsol.Native((string)p["xfnsta"]), log = Glpsol.Native((string)p["xfnlog"]);
            if (lps.Length > 0 && o.LpRan) File.WriteAllText(lps, SolutionText(m, max, o, false));
            if (ips.Length > 0 && ip) File.WriteAllText(ips, SolutionText(m, max, o, true));
            if (sta.Length > 0) File.WriteAllText(sta, StatusText(m, max, o));
            if (log.Length > 0) File.WriteAllText(log, o.Log.ToString());
        }

        string Head(LpModel m, bool max, Outcome o, string what)
        {
            StringBuilder sb = new StringBuilder();
            sb.AppendFormat("PRINEZO engine stand-in (GLPK glpsol): {0} of model '{1}'\n", what, m.Name);
            sb.Append(new string('-', 60)).Append('\n');
            sb.AppendFormat("{0,-28} {1}\n", "Solver status:", o.Solver);
            sb.AppendFormat("{0,-28} {1}\n", "Solution status:", o.Solution);
            if (o.Message.Length > 0) sb.AppendFormat("{0,-28} {1}\n", "Message:", o.Message);
            sb.AppendFormat("{0,-28} {1} ({2}imize), {3} rows, {4} columns, {5} nonzeros\n", "Objective:", m.ObjName, max ? "max" : "min", m.Rows.Count, m.Cols.Count, m.NumberOfNZ);
            return sb.ToString();
        }

        static string G(double v)
        {
            if (double.IsPositiveInfinity(v)) return "inf";
            if (double.IsNegativeInfinity(v)) return "-inf";
            return v.ToString("G12", CultureInfo.InvariantCulture);
        }

        string SolutionText(LpModel m, bool max, Outcome o, bool ipSol)
        {
            StringBuilder sb = new StringBuilder(Head(m, max, o, ipSol ? "IP solution" : "LP solution"));
            double[] x = ipSol ? o.IpX : o.LpX;
            if (x == null)
            {
                sb.Append("\nNo solution values are available.\n");
                return sb.ToString();
            }
            sb.AppendFormat("{0,-28} {1}\n", ipSol ? "IP objective value:" : "LP objective value:", G(ipSol ? o.IpObj : o.LpObj));
            double[] act = m.RowActivities(x);
            int w = 6;
            foreach (LpRow r in m.Rows) w = Math.Max(w, r.Name.Length);
            foreach (LpCol c in m.Cols) w = Math.Max(w, c.Name.Length);
            w = Math.Min(w, 32);
            string rf = "{0,7} {1,-" + w + "} {2,18} {3,18} {4,18}" + (ipSol ? "" : " {5,18}") + "\n";
            sb.Append("\nRows\n");
            sb.AppendFormat(rf, "Index", "Name", "Activity", "Lower bound", "Upper bound", "Dual value");
            for (int i = 0; i < m.Rows.Count; i++)
                sb.AppendFormat(rf, i + 1, m.Rows[i].Name, G(act[i]), G(m.Rows[i].Lo), G(m.Rows[i].Up), ipSol ? "" : G(o.LpRowDual[i]));
            string cf = "{0,7} {1,-" + w + "} {2,4} {3,18} {4,18} {5,18} {6,18}" + (ipSol ? "" : " {7,18}") + "\n";
            sb.Append("\nColumns\n");
            sb.AppendFormat(cf, "Index", "Name", "Type", "Value", "Lower bound", "Upper bound", "Cost", "Reduced cost");
            for (int k = 0; k < m.Cols.Count; k++)
            {
                LpCol c = m.Cols[k];
                sb.AppendFormat(cf, k + 1, c.Name, c.IsInt ? "I" : "C", G(x[k]), G(c.Lo), G(c.Up), G(c.Cost), ipSol ? "" : G(o.LpRedCost[k]));
            }
            return sb.ToString();
        }

        string StatusText(LpModel m, bool max, Outcome o)
        {
            StringBuilder sb = new StringBuilder(Head(m, max, o, "status of the optimization"));
            Dictionary<string, object> v = prm.Snapshot();
            if (o.LpRan) sb.AppendFormat("{0,-28} {1}\n", "LP objective value:", G(o.LpObj));
            if (o.IpRan) sb.AppendFormat("{0,-28} {1}\n", "IP objective value:", G(o.IpObj));
            foreach (string n in new[] { "xiter", "xlpfun", "xlptim", "xnodes", "xnints", "xipfun", "xcmgap", "xsipti", "xiptim", "xctime" })
                sb.AppendFormat("{0,-28} {1}\n", n + ":", ParamStore.Format(v[n]));
            sb.Append('\n').Append(o.Log);
            return sb.ToString();
        }

        // ================================================================ ExecuteAMPLModel

        /// <summary>
        /// Runs the model with glpsol (MOPSAMPL.EXE's stand-in) synchronously: translation, solve and
        /// the model's display statements; the output goes to AMPLOutputBuffer, the model is kept and
        /// the results and solution files are set as after OptimizeAsync (no event).
        /// </summary>
        public virtual void ExecuteAMPLModel(string MODFileName)
        {
            lock (sync)
            {
                if (job != null) throw new InvalidOperationException("An optimization is already running.");
                amplBuffer = "";
            }
            string exe = Glpsol.FromLocation(LocationOfMOPSAMPLEXE);
            if (exe == null) throw new FileNotFoundException("Could not find MOPSAMPL.EXE. Bad filename.");
            Dictionary<string, object> p = prm.Snapshot();
            string dir = Glpsol.TempDir();
            try
            {
                string mod = Glpsol.CopyIn(MODFileName, dir, "model file");
                string mps = "prinezo-translated.mps", glp = "prinezo-translated.glp", sol = "prinezo-solution.txt";
                List<string> a = new List<string> { "--math", mod, "--wfreemps", mps, "--wglp", glp, "-w", sol };
                int minutes = Math.Min((int)p["xmxtlp"], (int)p["xmxmin"]);
                if (minutes <= 1920000) { a.Add("--tmlim"); a.Add((minutes * 60).ToString(CultureInfo.InvariantCulture)); }
                int rc;
                Stopwatch w = Stopwatch.StartNew();
                string output = Glpsol.Run(exe, a, dir, null, null, out rc);
                w.Stop();
                List<string> errors = new List<string>();
                string shown = Glpsol.Clean(output, new[] { mps, glp, sol }, errors);
                if (errors.Count > 0) shown = string.Join("\n", errors.ToArray()) + "\n\n" + shown;
                SetBuffer(shown);
                if (rc != 0 || !File.Exists(Path.Combine(dir, mps)))
                    throw new InvalidOperationException(errors.Count > 0 ? errors[0] : "glpsol failed (exit code " + rc + "): " + Glpsol.LastLine(output));
                List<int> sourceRows = new List<int>();
                LpModel m = Glpsol.ReadTranslated(dir, mps, glp, output, Path.GetFileNameWithoutExtension(Glpsol.Native(MODFileName)), sourceRows);
                SetModel(m);
                bool max = m.Maximize == true;
                bool ip = m.HasIntegers;
                Outcome o = new Outcome();
                o.Log.Append(output);
                string solFile = Path.Combine(dir, sol);
                if (File.Exists(solFile))
                {
                    if (ip) { o.IpRan = true; ReadIpSolution(solFile, m, o); }
                    else
                    {
                        o.LpRan = true;
                        ReadExecutedLp(solFile, m, sourceRows, o);
                    }
                    o.Solver = output.Contains("TIME LIMIT EXCEEDED")
                        ? (ip ? PRINEZOSolverStatusTyp.IPxmxminReached : PRINEZOSolverStatusTyp.LPxmxtlpReached)
                        : (ip ? PRINEZOSolverStatusTyp.IPFinished : PRINEZOSolverStatusTyp.LPFinished);
                }
                else
                {
                    o.Message = "The model has no solve statement; nothing was solved.";
                }
                if (o.Message.Length == 0 && o.Solution != PRINEZOSolutionStatusTyp.LPOptimalSolution) o.Message = Glpsol.LastLine(StatusLines(output));
                prm.Put("xctime", Mins(w));
                if (o.LpRan) { prm.Put("xlpfun", o.LpObj); prm.Put("xlptim", Secs(w)); }
                if (o.IpRan) { prm.Put("xipfun", o.IpObj); prm.Put("xiptim", Secs(w)); }
                WriteSolutionFiles(m, p, max, m.HasIntegers, o);
                lock (sync)
                {
                    solverStatus = o.Solver;
                    solutionStatus = o.Solution;
                    lastMessage = o.Message;
                    lpObj = o.LpObj;
                    ipObj = o.IpObj;
                    colLP = o.LpX ?? new double[m.Cols.Count];
                    colIP = o.IpX ?? new double[m.Cols.Count];
                }
            }
            finally
            {
                Glpsol.Remove(dir);
            }
        }

        /// <summary>The LP solution of a MathProg run: its rows are all rows of the model as translated (objective and free rows included).</summary>
        static void ReadExecutedLp(string file, LpModel m, List<int> sourceRows, Outcome o)
        {
            // reuse the reader: it maps the i lines onto the non-free rows, so map them here first
            List<string> lines = new List<string>();
            int k = 0;
            foreach (string line in File.ReadAllLines(file))
            {
                if (line.StartsWith("i ", StringComparison.Ordinal))
                {
                    int src = k < sourceRows.Count ? sourceRows[k] : -1;
                    k++;
                    if (src < 0 || LpModel.IsFree(m.Rows[src])) continue;
                }
                lines.Add(line);
            }
            string tmp = file + ".rows";
            File.WriteAllLines(tmp, lines.ToArray());
            ReadLpSolution(tmp, m, o);
        }
    }
}
