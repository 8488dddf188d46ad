/*
 * Receives the engine's OptimizationFinished callback as an _IMOPSModelEvents sink and passes it
 * on to the delegate in m_OptimizationFinishedDelegate, doing nothing while that is null. Both
 * fields are public and start as null and 0.
 */
#pragma warning disable 1591

namespace LanroVio
{
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    public sealed class _IMOPSModelEvents_SinkHelper : _IMOPSModelEvents
    {
        public _IMOPSModelEvents_OptimizationFinishedEventHandler m_OptimizationFinishedDelegate;

        public int m_dwCookie;

        public void OptimizationFinished()
        {
            if (this.m_OptimizationFinishedDelegate != null)
            {
                this.m_OptimizationFinishedDelegate();
            }
        }

        internal _IMOPSModelEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_OptimizationFinishedDelegate = null;
        }
    }
}
