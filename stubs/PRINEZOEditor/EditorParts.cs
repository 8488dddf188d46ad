// Stand-in for the parts of SyntaxEdit in PRINEZOEditor.Editor of the commercial editor control
// library: the option enums, IUndo and INavigate, and the objects behind SyntaxEdit.Source, Lines,
// Selection, Gutter, LineStyles, Outlining and Braces. All of them work on the one text buffer of
// their SyntaxEdit (see SyntaxEdit.cs).
using System;
using System.Collections.Generic;
using System.Drawing;

namespace PRINEZOEditor.Editor
{
    /// <summary>What the gutter shows.</summary>
    [Flags]
    public enum GutterOptions
    {
        None = 0,
        /// <summary>Shows line numbers (must be 1: the studio sets it as gShowLineNumbers And -True).</summary>
        gShowLineNumbers = 1,
        /// <summary>The same flag as gShowLineNumbers.</summary>
        ShowLineNumbers = 1,
        PaintLineModificators = 2,
        gOutlining = 4,
    }

    /// <summary>File formats for SyntaxEdit.SaveFile; both write the plain text.</summary>
    public enum ExportFormat
    {
        Default,
        Props_Can,
    }

    /// <summary>Brace options (kept; braces are not highlighted).</summary>
    [Flags]
    public enum BracesOptions
    {
        None = 0,
        bInnerText = 1,
        bHighlightBraces = 2,
        bOutline = 4,
    }

    /// <summary>Line style options (kept with the style).</summary>
    [Flags]
    public enum LineStyleOptions
    {
        None = 0,
        StaticSpan = 1,
        ClearLineMarker = 2,
    }

    /// <summary>Undo and redo of the edits in a SyntaxEdit.</summary>
    public interface IUndo
    {
        void Undo();
        void Redo();
    }

    /// <summary>The caret position of a SyntaxEdit.</summary>
    public interface INavigate
    {
        /// <summary>X = column, Y = line, both 0-based.</summary>
        Point Position { get; }
    }

    /// <summary>The text of a SyntaxEdit with its caret, undo history and line markers.</summary>
    public class TextSource : IUndo, INavigate
    {
        private readonly SyntaxEdit edit;

        internal TextSource(SyntaxEdit edit)
        {
            this.edit = edit;
            LineStyles = new LineStyleMarks(edit);
        }

        /// <summary>The whole text; the same as SyntaxEdit.Text.</summary>
        public string Text
        {
            get { return edit.Text; }
            set { edit.Text = value; }
        }

        /// <summary>X = column, Y = line of the caret, both 0-based.</summary>
        public Point Position
        {
            get { return edit.CaretPosition(); }
        }

        /// <summary>The line markers.</summary>
        public LineStyleMarks LineStyles { get; private set; }

        /// <summary>Moves the caret to the start of a 0-based line and scrolls it into view.</summary>
        public void MoveToLine(int line)
        {
            edit.MoveToLine(line);
        }

        /// <summary>Takes back the last edit (nothing while Readonly).</summary>
        public void Undo()
        {
            edit.UndoEdit();
        }

        /// <summary>Makes the last undone edit again (nothing while Readonly).</summary>
        public void Redo()
        {
            edit.RedoEdit();
        }
    }

    /// <summary>The text as lines. A line ends with CR LF, LF or a lone CR; an empty text has no lines.</summary>
    public class EditLines
    {
        private readonly SyntaxEdit edit;

        internal EditLines(SyntaxEdit edit)
        {
            this.edit = edit;
        }

        public int Count
        {
            get { return TextLines.Count(edit.Text); }
        }

        /// <summary>Appends a line (Nothing counts as an empty line).</summary>
        public void Add(string line)
        {
            string text = edit.Text;
            edit.Text = text.Length == 0 ? (line ?? "") : text + TextLines.Eol(text) + line;
        }

        /// <summary>Inserts a line before the 0-based line index (at the end when index is past it).</summary>
        public void Insert(int index, string line)
        {
            string text = edit.Text;
            if (index >= TextLines.Count(text))
                Add(line);
            else
                edit.ReplaceRange(TextLines.Start(text, Math.Max(index, 0)), 0, (line ?? "") + TextLines.Eol(text));
        }

        public void Clear()
        {
            edit.Text = "";
        }
    }

    /// <summary>Clipboard operations on the selected text.</summary>
    public class TextSelection
    {
        private readonly SyntaxEdit edit;

        internal TextSelection(SyntaxEdit edit)
        {
            this.edit = edit;
        }

        public void Copy()
        {
            edit.Box.Copy();
        }

        /// <summary>Copies the selection and removes it (only copies while Readonly).</summary>
        public void Cut()
        {
            if (edit.Readonly)
                edit.Box.Copy();
            else
                edit.Box.Cut();
        }

        /// <summary>Replaces the selection by the clipboard's text (nothing while Readonly).</summary>
        public void Paste()
        {
            if (!edit.Readonly && System.Windows.Forms.Clipboard.ContainsText())
                edit.Box.SelectedText = TextLines.Normalize(System.Windows.Forms.Clipboard.GetText());
        }
    }

    /// <summary>The strip left of the text: its colour, width and line numbers.</summary>
    public class Gutter
    {
        private readonly SyntaxEdit edit;
        private GutterOptions options;
        private bool visible = true;
        private int width = 20;
        private Color brushColor = SystemColors.Control;

        internal Gutter(SyntaxEdit edit)
        {
            this.edit = edit;
        }

        /// <summary>With gShowLineNumbers (= ShowLineNumbers) the gutter numbers the lines.</summary>
        public GutterOptions Options
        {
            get { return options; }
            set { options = value; edit.UpdateGutter(); }
        }

        public bool Visible
        {
            get { return visible; }
            set { visible = value; edit.UpdateGutter(); }
        }

        /// <summary>The width without the line numbers, which widen the gutter when shown.</summary>
        public int Width
        {
            get { return width; }
            set { width = value; edit.UpdateGutter(); }
        }

        /// <summary>The background colour of the gutter.</summary>
        public Color BrushColor
        {
            get { return brushColor; }
            set { brushColor = value; edit.UpdateGutter(); }
        }

        internal bool ShowLineNumbers
        {
            get { return (options & GutterOptions.gShowLineNumbers) != 0; }
        }
    }

    /// <summary>Outlining settings (kept; text is not folded).</summary>
    public class Outlining
    {
        public bool AllowOutlining { get; set; }
    }

    /// <summary>Brace settings (kept; braces are not highlighted).</summary>
    public class Braces
    {
        private char[] openBraces = { '{', '(', '[' };
        private char[] closingBraces = { '}', ')', ']' };

        public char[] OpenBraces
        {
            get { return openBraces; }
            set { openBraces = value; }
        }

        public char[] ClosingBraces
        {
            get { return closingBraces; }
            set { closingBraces = value; }
        }

        public BracesOptions BracesOptions { get; set; }

        public Color ForeColor { get; set; }
    }

    /// <summary>A named look for marked lines.</summary>
    public class LineStyle
    {
        internal LineStyle(string name)
        {
            Name = name;
        }

        public string Name { get; private set; }
        public Color ForeColor { get; set; }
        public Color BackColor { get; set; }
        public Color BorderColor { get; set; }
        public int ImageIndex { get; set; }
        public LineStyleOptions Options { get; set; }
    }

    /// <summary>The line styles of a SyntaxEdit; a style's index is what SetLineStyle takes.</summary>
    public class LineStyleList
    {
        private readonly List<LineStyle> styles = new List<LineStyle>();

        internal LineStyleList()
        {
        }

        /// <summary>
        /// Adds a style and returns its index. Adding a name again updates that style and keeps
        /// its index.
        /// </summary>
        public int AddLineStyle(string name, Color foreColor, Color backColor, Color borderColor, int imageIndex, LineStyleOptions options)
        {
            int index = styles.FindIndex(s => s.Name == name);
            if (index < 0)
            {
                styles.Add(new LineStyle(name));
                index = styles.Count - 1;
            }
            LineStyle style = styles[index];
            style.ForeColor = foreColor;
            style.BackColor = backColor;
            style.BorderColor = borderColor;
            style.ImageIndex = imageIndex;
            style.Options = options;
            return index;
        }

        internal int Count
        {
            get { return styles.Count; }
        }

        internal LineStyle this[int index]
        {
            get { return styles[index]; }
        }
    }

    /// <summary>Line markers: lines shown in one of the editor's line styles.</summary>
    public class LineStyleMarks
    {
        private readonly SyntaxEdit edit;
        internal readonly Dictionary<int, int> Marks = new Dictionary<int, int>();

        internal LineStyleMarks(SyntaxEdit edit)
        {
            this.edit = edit;
        }

        /// <summary>
        /// Shows a 0-based line in the style of the given index (SyntaxEdit.LineStyles). A line or
        /// style out of range is ignored.
        /// </summary>
        public void SetLineStyle(int line, int styleIndex)
        {
            if (line < 0 || line >= edit.Lines.Count || styleIndex < 0 || styleIndex >= edit.LineStyles.Count)
                return;
            Marks[line] = styleIndex;
            edit.RecolourLines(line, line);
        }

        /// <summary>The style index of a marked line, or -1 for an unmarked one.</summary>
        public int GetLineStyle(int line)
        {
            int style;
            return Marks.TryGetValue(line, out style) ? style : -1;
        }

        /// <summary>Removes every line marker.</summary>
        public void Clear()
        {
            var lines = new List<int>(Marks.Keys);
            Marks.Clear();
            foreach (int line in lines)
                edit.RecolourLines(line, line);
        }
    }

    /// <summary>Line arithmetic on a text; CR LF, LF and a lone CR each end a line.</summary>
    internal static class TextLines
    {
        /// <summary>The length of the line break at i, or 0.</summary>
        public static int BreakAt(string text, int i)
        {
            if (text[i] == '\n')
                return 1;
            if (text[i] == '\r')
                return i + 1 < text.Length && text[i + 1] == '\n' ? 2 : 1;
            return 0;
        }

        public static int Count(string text)
        {
            if (text.Length == 0)
                return 0;
            int count = 1;
            for (int i = 0; i < text.Length; i++)
            {
                int b = BreakAt(text, i);
                if (b > 0)
                {
                    count++;
                    i += b - 1;
                }
            }
            return count;
        }

        /// <summary>The index where a 0-based line starts (text length when past the end).</summary>
        public static int Start(string text, int line)
        {
            int i = 0;
            while (line > 0 && i < text.Length)
            {
                int b = BreakAt(text, i);
                i += b > 0 ? b : 1;
                if (b > 0)
                    line--;
            }
            return line > 0 ? text.Length : i;
        }

        /// <summary>The index of the line break ending the line that holds index (or text length).</summary>
        public static int End(string text, int index)
        {
            while (index < text.Length && BreakAt(text, index) == 0)
                index++;
            return index;
        }

        /// <summary>The 0-based line that holds index.</summary>
        public static int LineOf(string text, int index)
        {
            int line = 0;
            for (int i = 0; i < index && i < text.Length; i++)
            {
                int b = BreakAt(text, i);
                if (b > 0)
                {
                    line++;
                    i += b - 1;
                }
            }
            return line;
        }

        /// <summary>The line break new lines get: CR LF when the text has one, else LF.</summary>
        public static string Eol(string text)
        {
            return text.Contains("\r\n") ? "\r\n" : "\n";
        }

        /// <summary>Turns every lone CR into LF (the text box would not break the line at it).</summary>
        public static string Normalize(string text)
        {
            if (text.IndexOf('\r') < 0)
                return text;
            var sb = new System.Text.StringBuilder(text.Length);
            for (int i = 0; i < text.Length; i++)
                sb.Append(text[i] == '\r' && (i + 1 == text.Length || text[i + 1] != '\n') ? '\n' : text[i]);
            return sb.ToString();
        }
    }
}
