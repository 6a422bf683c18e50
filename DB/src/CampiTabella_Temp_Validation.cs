/*
 * Declares an empty class whose only member is a parameterless constructor.
 */
using DB;
using Utility;

namespace DB {
	public class CampiTabella_Temp_Validation {
		public CampiTabella_Temp_Validation() {
		}
	}
}
