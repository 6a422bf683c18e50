namespace DB {
    /// <summary>
    /// <see cref="FE_Mappatura_Testata"></see>Database Table Validation Class
    ///</summary>
    public class FE_Mappatura_Testata_Validation {
        /// <summary>
        /// Standard Ctor
        ///</summary>
        public FE_Mappatura_Testata_Validation() {
        }
    }
}
