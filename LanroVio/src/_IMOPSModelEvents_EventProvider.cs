/*
 * Turns the COM connection-point events of a wrapped object into the .NET OptimizationFinished
 * event. The constructor keeps the object as a connection point container. The first handler added
 * looks up the connection point for _IMOPSModelEvents. Each added handler gets its own sink
 * helper, advised on that point with its cookie kept. Removing a handler unadvises its helper, and
 * removing the last one releases the point so a later add looks it up again. Both accessors lock
 * on this instance.
 */
#pragma warning disable 1591

namespace LanroVio {
    
    
    internal sealed partial class _IMOPSModelEvents_EventProvider : LanroVio._IMOPSModelEvents_Event, System.IDisposable {
        
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
        
        private System.Collections.ArrayList m_aEventSinkHelpers;
        
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
        
        /// <summary>
        /// Finds the connection point by the GUID of the _IMOPSModelEvents interface and starts an
        /// empty helper list.
        /// </summary>
        private void Init() {
            System.Runtime.InteropServices.ComTypes.IConnectionPoint pCP = default(System.Runtime.InteropServices.ComTypes.IConnectionPoint);
            System.Guid tmp_guid = typeof(_IMOPSModelEvents).GUID;
            this.m_ConnectionPointContainer.FindConnectionPoint(ref tmp_guid, out pCP);
            this.m_ConnectionPoint = pCP;
            this.m_aEventSinkHelpers = new System.Collections.ArrayList();
        }
        
        public event LanroVio._IMOPSModelEvents_OptimizationFinishedEventHandler OptimizationFinished {
        add {
            LanroVio._IMOPSModelEvents_OptimizationFinishedEventHandler handler = value;
            System.Threading.Monitor.Enter(this);
            try {
                // The point is null both before the first add and after the last removal, so the
                // lookup repeats after a full unsubscribe.
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                LanroVio._IMOPSModelEvents_SinkHelper tmp_EventSinkHelper = new LanroVio._IMOPSModelEvents_SinkHelper();
                int tmp_cookie = 0;
                // The cookie returned by Advise is what Unadvise needs later, so it is stored on
                // the helper that owns it.
                this.m_ConnectionPoint.Advise(tmp_EventSinkHelper, out tmp_cookie);
                tmp_EventSinkHelper.m_dwCookie = tmp_cookie;
                tmp_EventSinkHelper.m_OptimizationFinishedDelegate = handler;
                this.m_aEventSinkHelpers.Add(tmp_EventSinkHelper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        remove {
            LanroVio._IMOPSModelEvents_OptimizationFinishedEventHandler handler = value;
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int count = this.m_aEventSinkHelpers.Count;
                    int i = 0;
                    if ((0 < count)) {
                        for (
                        ; (i < count); 
                            i = (i + 1)) {
                            LanroVio._IMOPSModelEvents_SinkHelper tmp_EventSinkHelper = ((LanroVio._IMOPSModelEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                            // Only the first helper whose delegate equals the handler is removed,
                            // so a handler added twice needs two removals.
                            if (((tmp_EventSinkHelper.m_OptimizationFinishedDelegate != null) 
                                        && tmp_EventSinkHelper.m_OptimizationFinishedDelegate.Equals(handler))) {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(tmp_EventSinkHelper.m_dwCookie);
                                // Count was read before RemoveAt, so a count of 1 means the list
                                // is now empty, and the point and list are dropped.
                                if ((count <= 1)) {
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        }
        
        public _IMOPSModelEvents_EventProvider(object obj) {
            this.m_ConnectionPointContainer = ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(obj));
        }
        
        public void Dispose() {
            // Runs object's Finalize through reflection, then stops the runtime from finalizing
            // this instance again.
            typeof(object).GetMethod("Finalize", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance).Invoke(this, null);
            System.GC.SuppressFinalize(this);
        }
    }
}
#pragma warning restore 1591
