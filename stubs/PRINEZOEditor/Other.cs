// Stand-in for the PRINEZOEditor.Other namespace of the commercial editor control library.
// The studio imports this namespace but uses nothing in it, so it holds only this marker type.
namespace PRINEZOEditor.Other
{
    internal static class NamespaceMarker
    {
    }
}
