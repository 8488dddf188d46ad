#pragma warning disable 1591

namespace LanroVio {
    
    
    /// <summary>
    /// Model file formats; the values are passed as plain integers to COM, so their order is fixed.
    /// </summary>
    public enum PRINEZOFileFormatType : int {
        
        /// <summary>
        /// Constant MPS
        /// </summary>
        MPS = 0,
        
        /// <summary>
        /// Constant Triplet
        /// </summary>
        Triplet = 1,
        
        /// <summary>
        /// Constant Lindo
        /// </summary>
        Lindo = 2,
    }
}
#pragma warning restore 1591
