// Stand-in for PRINEZOEditor.Common of the commercial editor control library: the border style
// of SyntaxEdit.
namespace PRINEZOEditor.Common
{
    /// <summary>Border drawn around a SyntaxEdit.</summary>
    public enum EditBorderStyle
    {
        Fixed3D,
        None,
    }
}
