namespace PRINEZOEditor.Syntax.Schemes
{
    /// <summary>Enumerates available languages</summary>
    public enum Languages
    {
        /// <summary>Language is Assembler</summary>
        Assembler,
        /// <summary>Language is Batch</summary>
        Batch,
        /// <summary>Language is C</summary>
        C,
        /// <summary>Language is Cs</summary>
        Cs,
        /// <summary>Language is CBuilder</summary>
        CBuilder,
        /// <summary>Language is Delphi</summary>
        Delphi,
        /// <summary>Language is Dfm</summary>
        Dfm,
        /// <summary>Language is Html</summary>
        Html,
        /// <summary>Language is Html scripts (asp, aspx, php, jsp)</summary>
        HtmlScripts,
        /// <summary>Language is Il</summary>
        Il,
        /// <summary>Language is Ini</summary>
        Ini,
        /// <summary>Language is Js</summary>
        Js,
        /// <summary>Language is JScript</summary>
        JScript,
        /// <summary>Language is Perl</summary>
        Perl,
        /// <summary>Language is Python</summary>
        Python,
        /// <summary>Language is Sql</summary>
        Sql,
        /// <summary>Language is TclTk</summary>
        TclTk,
        /// <summary>Language is Unix Shell Script</summary>
        UnixShell,
        /// <summary>Language is VbNet</summary>
        VbNet,
        /// <summary>Language is VbScript</summary>
        VbScript,
        /// <summary>Language is Xml</summary>
        Xml,
        /// <summary>Language is Xml with scripts (<![CDATA[ <script /> ]]>)</summary>
        XmlScripts,
        /// <summary>Language is MPS (Mathematical Programming System model files)</summary>
        MPS,
        /// <summary>Language is set by a non-standard scheme</summary>
        Custom,
    }
}
