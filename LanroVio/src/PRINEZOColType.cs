#pragma warning disable 1591

namespace LanroVio {
    
    
    /// <summary>
    /// Type of a column variable; the integer values are sent to the solver unchanged, so they must
    /// not be renumbered.
    /// </summary>
    public enum PRINEZOColType : int {
        
        /// <summary>
        /// Constant Continuous
        /// </summary>
        Continuous = 0,
        
        /// <summary>
        /// Constant Integer
        /// </summary>
        Integer = 1,
        
        /// <summary>
        /// Constant Binary
        /// </summary>
        Binary = 2,
    }
}
#pragma warning restore 1591
