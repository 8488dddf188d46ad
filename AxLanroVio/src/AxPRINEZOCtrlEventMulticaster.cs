/*
 * Implements a COM event interface on behalf of one AxPRINEZOCtrl, which it keeps as its parent.
 */
namespace AxLanroVio
{
    using System.Runtime.InteropServices;
    using System.Windows.Forms;

    /// <summary>
    /// COM reaches this object only through its implemented interfaces, not a generated class
    /// interface.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    public class AxPRINEZOCtrlEventMulticaster : LanroVio._IMOPSCtrlEvents
    {
        private AxPRINEZOCtrl parent;
        public AxPRINEZOCtrlEventMulticaster(AxPRINEZOCtrl parent)
        {
            this.parent = parent;
        }
    }
}
