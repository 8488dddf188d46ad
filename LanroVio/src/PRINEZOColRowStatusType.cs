#pragma warning disable 1591

namespace LanroVio {
    
    
    /// <summary>
    /// Basis status of a column or row. The numeric values cross the COM boundary, so they must
    /// keep matching the component's constants.
    /// </summary>
    public enum PRINEZOColRowStatusType : int {
        
        /// <summary>
        /// Constant UndefinedVarStatus
        /// </summary>
        UndefinedVarStatus = 0,
        
        /// <summary>
        /// Constant StatusBasic
        /// </summary>
        StatusBasic = 1,
        
        /// <summary>
        /// Constant StatusLB
        /// </summary>
        StatusLB = 2,
        
        /// <summary>
        /// Constant StatusUB
        /// </summary>
        StatusUB = 3,
        
        /// <summary>
        /// Constant StatusFixed
        /// </summary>
        StatusFixed = 4,
        
        /// <summary>
        /// Constant StatusSuperBasic
        /// </summary>
        StatusSuperBasic = 5,
    }
}
#pragma warning restore 1591
