using System;
using System.Data;

namespace SytaVan
{
	/// <summary>
	/// Data access of the fuel items coding (BDQQARCA): the rows of the company in the entity's table.
	/// </summary>
	public class CLDQQARCA : CLD__BASE
	{
		public virtual bool Apri(string strDitta, string strTabella, ref DataSet ds)
		{
			try
			{
				ds = ApriTabella(strTabella, strDitta, ds);
				return true;
			}
			catch (Exception ex)
			{
				object oThis = this;
				throw new NTSException(CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, "", false));
			}
		}
	}
}
