/*
 * LanguageParser selects a predefined lexer scheme by language. Setting Language looks up a string
 * resource named after it and loads it as XmlScheme, or clears the scheme when no such string
 * exists. A counter marks loads made by UpdateScheme, so the Scheme setter can tell them apart
 * from direct assignments, which switch Language back to Custom.
 */
using System;

using PRINEZOEditor.Syntax;
using System.ComponentModel;
using System.Drawing;
using System.Resources;

namespace PRINEZOEditor.Syntax.Schemes
{
    /// <summary>Provides functionallity to analize a language chosen from the predefined schemes</summary>
    [ToolboxItem(true)]
    [ToolboxBitmap(typeof(LanguageParser), "Images.LanguageParser.bmp")]
    public class LanguageParser : Lexer
    {
        Languages language;
        /// <summary>Initializes new instance of the class <see cref="LanguageParser"/></summary>
        public LanguageParser()
        {
            // Starts as Custom without loading any resource.
            this.language = Languages.Custom;
        }

        /// <summary>
        /// Nonzero only while UpdateScheme runs; the finally block restores it even if the resource
        /// lookup throws.
        /// </summary>
        int schemeUpdateCount;
        private void UpdateScheme()
        {
            schemeUpdateCount++;
            try
            {
                ResourceManager mngr = new ResourceManager(typeof(LanguageParser));
                // For example, Languages.Python gives the resource name "language Python".
                string resourceName = string.Format("language {0}", this.language);
                Object value = mngr.GetObject(resourceName);
                if (value != null && value is string)
                {
                    this.XmlScheme = (string)value;
                }
                else
                {
                    // A missing or non-string resource leaves an empty scheme rather than the
                    // previous language's.
                    this.Scheme.ClearScheme();
                }
            }
            finally
            {
                schemeUpdateCount--;
            }
        }
        

        /// <summary>Gets or sets language to analize</summary>
        [Description("Specifies language to analize.")]
        [DefaultValue(Languages.Custom)]
        public Languages Language
        {
            get { return this.language; }
            set
            {
                // Assigning the current language again does not reload the scheme.
                if (this.language != value)
                {
                    this.language = value;
                    UpdateScheme();
                }
            }
        }

        public bool ShouldSerializeXmlScheme()
        {
            // Only a custom scheme is written out by the designer, since predefined ones reload
            // from resources.
            return language == Languages.Custom;
        }

        /// <summary>Gets or sets language scheme, represented as string of xml</summary>
        public override string XmlScheme
        {
            get
            {
                return base.XmlScheme;
            }
            set
            {
                base.XmlScheme = value;
            }
        }

        /// <summary>Gets or sets language scheme, represented as <see cref="ILexScheme"/></summary>
        public override ILexScheme Scheme
        {
            get
            {
                return base.Scheme;
            }
            set
            {
                base.Scheme = value;
                // Outside UpdateScheme, any new scheme counts as non-standard.
                if (this.schemeUpdateCount == 0)
                {
                    this.language = Languages.Custom;
                }
            }
        }
    }
}
