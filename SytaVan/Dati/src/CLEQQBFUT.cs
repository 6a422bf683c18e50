using System;

namespace SytaVan
{
	/// <summary>
	/// Utility entity of the Business File integration (BEQQBFUT): the plug-in entities hand it their messages and errors,
	/// which it raises to the form as events.
	/// </summary>
	public class CLEQQBFUT : CLE__BASN
	{
		public virtual void GestException(Exception ex)
		{
			object oThis = this;
			if (CLN__STD.GestErrorCallThrow())
			{
				throw new NTSException(CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, "", false));
			}
			NTSEventArgs e = new NTSEventArgs("", CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, "", false));
			ThrowRemoteEvent(ref e);
		}
	}
}
