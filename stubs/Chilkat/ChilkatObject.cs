// Stand-in for Chilkat: what every Chilkat class shares (the licence check and the last error).
using System;

namespace Chilkat
{
	public abstract class ChilkatObject
	{
		public string LastErrorText { get; protected set; } = "";

		public bool LastMethodSuccess { get; protected set; }

		// The vendor's licence check. This stand-in holds no licence and unlocks nothing: it always refuses.
		public bool UnlockComponent (string unlockCode)
		{
			return Fail ("UnlockComponent: this stand-in for Chilkat holds no licence and unlocks nothing.");
		}

		protected bool Ok ()
		{
			LastErrorText = "";
			LastMethodSuccess = true;
			return true;
		}

		protected bool Fail (string error)
		{
			LastErrorText = error;
			LastMethodSuccess = false;
			return false;
		}

		protected bool Fail (Exception ex)
		{
			return Fail (ex.Message);
		}
	}
}
