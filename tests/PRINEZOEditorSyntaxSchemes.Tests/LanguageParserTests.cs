/*
 * Checks the two ways LanguageParser gets a scheme: choosing a language loads that language's
 * built-in scheme and leaves nothing to serialize, while assigning scheme XML switches the
 * language to Custom and marks the XML for serializing.
 */
using System.Drawing;
using PRINEZOEditor.Syntax.Schemes;
using Xunit;

public class LanguageParserTests
{
    [Fact]
    public void ChoosingALanguageLoadsItsSchemeAndKeepsTheLanguage()
    {
        var parser = new LanguageParser();
        parser.Language = Languages.MPS;
        Assert.Equal(Languages.MPS, parser.Language);
        // A non-empty colour for COLUMNS shows that the MPS scheme's words were loaded.
        Assert.NotEqual(Color.Empty, parser.Scheme.WordColor("COLUMNS"));
        Assert.False(parser.ShouldSerializeXmlScheme());
    }

    [Fact]
    public void AssigningASchemeSwitchesToCustom()
    {
        var parser = new LanguageParser();
        parser.Language = Languages.MPS;
        // The XML is assigned after MPS was chosen, so this also shows that the assignment
        // overrides a language already set.
        parser.XmlScheme = "<scheme><keywords color=\"Red\">var</keywords></scheme>";
        Assert.Equal(Languages.Custom, parser.Language);
        Assert.True(parser.ShouldSerializeXmlScheme());
        // A language without a scheme of its own ends with an empty one.
        parser.Language = Languages.Cs;
        Assert.Equal(Color.Empty, parser.Scheme.WordColor("var"));
    }
}
