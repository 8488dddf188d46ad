/*
 * This parameterless delegate matches OptimizationFinished and is hidden from COM by
 * ComVisible(false).
 */
namespace LanroVio
{
    using System.Runtime.InteropServices;


    [ComVisible(false)]
    public delegate void _IMOPSModelEvents_OptimizationFinishedEventHandler();
}
