// Stand-in for PRINEZOEditor.Syntax (Lexer, ILexScheme) of the commercial editor control library.
// A Lexer holds a scheme of coloured keywords that SyntaxEdit applies to its text.
//
// Scheme format (the string in Lexer.XmlScheme):
//
//   <scheme>
//     <keywords color="Blue">ROWS COLUMNS RHS BOUNDS RANGES ENDATA NAME</keywords>
//     <keywords color="#008080" ignorecase="true">max min st end</keywords>
//   </scheme>
//
// - Any number of <keywords> elements; each lists words separated by white space.
// - color: a .NET colour name or #RRGGBB. ignorecase: "true" matches the words in any case
//   (default: exact case).
// - A word in the text is a longest run of letters, digits, '_' and '.'; it is coloured when it
//   equals a listed word. A word listed twice takes the colour of its last listing.
// - Null, an empty string or a scheme without keywords means no colouring.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Xml;

namespace PRINEZOEditor.Syntax
{
    /// <summary>A set of colouring rules.</summary>
    public interface ILexScheme
    {
        /// <summary>Removes every rule, so nothing is coloured.</summary>
        void ClearScheme();

        /// <summary>The colour of a word, or Color.Empty when the word is no keyword.</summary>
        Color WordColor(string word);
    }

    /// <summary>The keyword scheme read from the XML format described at the top of this file.</summary>
    internal sealed class LexScheme : ILexScheme
    {
        private readonly Dictionary<string, Color> exact = new Dictionary<string, Color>(StringComparer.Ordinal);
        private readonly Dictionary<string, Color> anyCase = new Dictionary<string, Color>(StringComparer.OrdinalIgnoreCase);

        public LexScheme()
        {
        }

        public LexScheme(string xml)
        {
            if (string.IsNullOrEmpty(xml))
                return;
            var doc = new XmlDocument();
            doc.LoadXml(xml);
            foreach (XmlElement keywords in doc.DocumentElement.GetElementsByTagName("keywords"))
            {
                Color color = ColorTranslator.FromHtml(keywords.GetAttribute("color"));
                bool ignoreCase = string.Equals(keywords.GetAttribute("ignorecase"), "true", StringComparison.OrdinalIgnoreCase);
                foreach (string word in keywords.InnerText.Split((char[])null, StringSplitOptions.RemoveEmptyEntries))
                    (ignoreCase ? anyCase : exact)[word] = color;
            }
        }

        public bool IsEmpty
        {
            get { return exact.Count == 0 && anyCase.Count == 0; }
        }

        public void ClearScheme()
        {
            exact.Clear();
            anyCase.Clear();
        }

        public Color WordColor(string word)
        {
            Color color;
            if (exact.TryGetValue(word, out color) || anyCase.TryGetValue(word, out color))
                return color;
            return Color.Empty;
        }

        /// <summary>True for the characters a word consists of.</summary>
        public static bool IsWordChar(char c)
        {
            return char.IsLetterOrDigit(c) || c == '_' || c == '.';
        }
    }

    /// <summary>Colours the text of a SyntaxEdit by its scheme.</summary>
    [ToolboxItem(true)]
    public class Lexer : Component
    {
        private string xmlScheme;
        private ILexScheme scheme = new LexScheme();

        /// <summary>The lexer state at the start of the text (kept; this lexer has one state).</summary>
        [DefaultValue(0)]
        public int DefaultState { get; set; }

        /// <summary>The scheme as XML (format at the top of this file). Setting it replaces Scheme.</summary>
        public virtual string XmlScheme
        {
            get { return xmlScheme; }
            set
            {
                xmlScheme = value;
                Scheme = new LexScheme(value);
            }
        }

        /// <summary>The colouring rules; never null.</summary>
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual ILexScheme Scheme
        {
            get { return scheme; }
            set { scheme = value ?? new LexScheme(); }
        }
    }
}
