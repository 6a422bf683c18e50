namespace DB {
    /// <summary>
    /// <see cref="FE_FEPA_Lotti"></see>Database Table Validation Class
    ///</summary>
    public class FE_FEPA_Lotti_Validation {
        /// <summary>
        /// Standard Ctor
        ///</summary>
        public FE_FEPA_Lotti_Validation() {
        }
    }
}
