// STAND-IN for the engine's links to its outside programs (part of the COM engine behind
// PRINEZOModelClass): GLPK's glpsol stands in for the AMPL executable, the MathProg library and
// MOPSAMPL.EXE (found through the Location settings) and is the solver (found on the PATH).
namespace LanroVio
{
    using System;
    using System.Collections.Generic;
    using System.Diagnostics;
    using System.Globalization;
    using System.IO;
    using System.Text;
    using System.Text.RegularExpressions;

    internal static class Glpsol
    {
        /// <summary>The program a Location setting names, when that file exists; null otherwise.</summary>
        public static string FromLocation(string location)
        {
            if (string.IsNullOrEmpty(location)) return null;
            location = Native(location);
            try
            {
                if (File.Exists(location)) return Native(Path.GetFullPath(location));
            }
            catch (Exception) { }
            return null;
        }

        /// <summary>glpsol on the PATH (the solver); null when there is none.</summary>
        public static string OnPath()
        {
            string path = Environment.GetEnvironmentVariable("PATH") ?? "";
            foreach (string dir in path.Split(Path.PathSeparator))
            {
                if (dir.Length == 0) continue;
                foreach (string name in new[] { "glpsol", "glpsol.exe" })
                {
                    try
                    {
                        string f = Path.Combine(dir, name);
                        if (File.Exists(f)) return f;
                    }
                    catch (Exception) { }
                }
            }
            return null;
        }

        /// <summary>A path native programs understand: the studio builds paths with '\'.</summary>
        public static string Native(string p)
        {
            if (p == null) return null;
            return Path.DirectorySeparatorChar == '/' ? p.Replace('\\', '/') : p;
        }

        static string version;

        /// <summary>"5.0" from "GLPSOL--GLPK LP/MIP Solver 5.0"; null when glpsol is not found.</summary>
        public static string Version()
        {
            if (version != null) return version.Length == 0 ? null : version;
            string v = "";
            try
            {
                string exe = OnPath();
                if (exe != null)
                {
                    int rc;
                    string o = Run(exe, new[] { "--version" }, Path.GetTempPath(), null, null, out rc);
                    Match m = Regex.Match(o, @"Solver\s+(\d+(\.\d+)*)");
                    if (m.Success) v = m.Groups[1].Value;
                }
            }
            catch (Exception) { }
            version = v;
            return v.Length == 0 ? null : v;
        }

        public static string Quote(string a)
        {
            if (a.Length > 0 && a.IndexOfAny(new[] { ' ', '\t', '"', '\'' }) < 0) return a;
            return "\"" + a.Replace("\\", "\\\\").Replace("\"", "\\\"") + "\"";
        }

        /// <summary>
        /// Runs the program and returns its output (stdout and stderr). Each stdout line goes to
        /// onLine as it arrives; started receives the process (so that it can be killed).
        /// </summary>
        public static string Run(string exe, IList<string> args, string workDir, Action<string> onLine, Action<Process> started, out int exitCode)
        {
            ProcessStartInfo si = new ProcessStartInfo(exe);
            StringBuilder a = new StringBuilder();
            foreach (string s in args) { if (a.Length > 0) a.Append(' '); a.Append(Quote(s)); }
            si.Arguments = a.ToString();
            si.WorkingDirectory = workDir;
            si.UseShellExecute = false;
            si.CreateNoWindow = true;
            si.RedirectStandardOutput = true;
            si.RedirectStandardError = true;
            si.RedirectStandardInput = true;
            StringBuilder output = new StringBuilder();
            StringBuilder errors = new StringBuilder();
            using (Process p = new Process())
            {
                p.StartInfo = si;
                p.ErrorDataReceived += (s, e) => { if (e.Data != null) lock (errors) errors.Append(e.Data).Append('\n'); };
                p.Start();
                p.StandardInput.Close();
                p.BeginErrorReadLine();
                if (started != null) started(p);
                string line;
                while ((line = p.StandardOutput.ReadLine()) != null)
                {
                    output.Append(line).Append('\n');
                    if (onLine != null)
                    {
                        try { onLine(line); } catch (Exception) { }
                    }
                }
                p.WaitForExit();
                exitCode = p.ExitCode;
            }
            lock (errors) output.Append(errors);
            return output.ToString();
        }

        /// <summary>A fresh temporary directory for one glpsol run.</summary>
        public static string TempDir()
        {
            string d = Path.Combine(Path.GetTempPath(), "prinezo-engine-" + Guid.NewGuid().ToString("N").Substring(0, 12));
            Directory.CreateDirectory(d);
            return d;
        }

        public static void Remove(string dir)
        {
            try { if (dir != null) Directory.Delete(dir, true); } catch (Exception) { }
        }

        /// <summary>
        /// Copies a model or data file into the run directory (through managed IO, so the studio's
        /// paths work) under its own name, or a numbered one when the name is taken; returns the name.
        /// </summary>
        public static string CopyIn(string file, string dir, string kind)
        {
            file = Native(file);
            if (!File.Exists(file)) throw new FileNotFoundException("Could not find the " + kind + " '" + file + "'.", file);
            string name = Path.GetFileName(Native(file));
            if (name.Length == 0 || name.IndexOfAny(new[] { ' ', '\t', '"', '\'' }) >= 0) name = kind.Replace(' ', '_') + Path.GetExtension(name);
            string target = name;
            for (int k = 2; File.Exists(Path.Combine(dir, target)); k++) target = Path.GetFileNameWithoutExtension(name) + "_" + k + Path.GetExtension(name);
            File.WriteAllBytes(Path.Combine(dir, target), File.ReadAllBytes(file));
            return target;
        }

        static readonly Regex FileLine = new Regex(@"^(?<f>[^:\s]+):(?<n>\d+):\s*(?<m>.*)$");

        /// <summary>
        /// Translator output as the studio shows it: glpsol's banner, its command line and the
        /// records of the engine's own files dropped; errors "file:12: text" rephrased to "Error in
        /// line 12 of file: text" (warnings stay as they are). errors receives the rephrased errors.
        /// </summary>
        public static string Clean(string output, ICollection<string> ownFiles, List<string> errors)
        {
            StringBuilder sb = new StringBuilder();
            string[] lines = output.Replace("\r", "").Split('\n');
            for (int i = 0; i < lines.Length; i++)
            {
                string l = lines[i];
                if (l.StartsWith("GLPSOL--GLPK", StringComparison.Ordinal)) continue;
                if (l.StartsWith("Parameter(s) specified in the command line:", StringComparison.Ordinal))
                {
                    while (i + 1 < lines.Length && lines[i + 1].StartsWith(" ", StringComparison.Ordinal)) i++;
                    continue;
                }
                bool own = false;
                foreach (string f in ownFiles) if (l.Contains("'" + f + "'")) own = true;
                if (own) continue;
                if (Regex.IsMatch(l, @"^\d+ (records|lines) were written$")) continue;
                Match m = FileLine.Match(l);
                if (m.Success && !m.Groups["m"].Value.StartsWith("warning", StringComparison.OrdinalIgnoreCase))
                {
                    l = "Error in line " + m.Groups["n"].Value + " of " + m.Groups["f"].Value + ": " + m.Groups["m"].Value;
                    if (errors != null) errors.Add(l);
                }
                sb.Append(l).Append('\n');
            }
            return sb.ToString().TrimEnd('\n');
        }

        /// <summary>The last non-empty line of an output (the reason a run failed when no error line was found).</summary>
        public static string LastLine(string output)
        {
            string[] lines = output.Replace("\r", "").Split('\n');
            for (int i = lines.Length - 1; i >= 0; i--) if (lines[i].Trim().Length > 0) return lines[i].Trim();
            return "";
        }

        /// <summary>
        /// Reads the model glpsol wrote after a MathProg translation (free MPS plus the sense from
        /// the GLPK-format copy and the objective constant from the translator's note).
        /// </summary>
        public static LpModel ReadTranslated(string dir, string mpsName, string glpName, string output, string modelName, List<int> sourceRows)
        {
            LpModel m = LpModel.ReadMps(Path.Combine(dir, mpsName), null, null, null, null, sourceRows);
            m.Name = modelName;
            m.Maximize = false;
            foreach (string l in File.ReadAllLines(Path.Combine(dir, glpName)))
            {
                string[] t = l.Split(' ');
                if (t.Length >= 3 && t[0] == "p") { m.Maximize = t[2] == "max"; break; }
            }
            Match c = Regex.Match(output, @"row (?<r>\S+); constant term (?<v>\S+) ignored");
            while (c.Success)
            {
                double v;
                if (c.Groups["r"].Value == m.ObjName && double.TryParse(c.Groups["v"].Value, NumberStyles.Float, CultureInfo.InvariantCulture, out v)) m.ObjConst = v;
                c = c.NextMatch();
            }
            return m;
        }
    }
}
