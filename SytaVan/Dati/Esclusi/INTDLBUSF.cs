/*
 * Reads the "PA" progressive for strDitta, raises it above a caller-given number if needed and
 * stores it back; also declares the RigaCA row type and the NomiTabelle enum.
 */
using System;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace SytaVan
{
	public partial class CLDHHBUSF : CLD__BASE
	{
		public virtual int PrimaNota_NuovoProgCA(string strDitta, int nProgr)
		{
			{
				var withBlock = this;
				int Modifica = -1;
				try
				{
					Modifica = LegNuma(strDitta, "PA", string.Empty, 0, true);
					if (Modifica <= nProgr)
					{
						// E.g. stored 5 and nProgr 7 give 8; at int.MaxValue, checked throws and
						// Modifica keeps the read value.
						Modifica = checked(nProgr + 1);
					}
					string strErrore = "";
					withBlock.AggNuma(strDitta, "PA", string.Empty, 0, Modifica, false, false, ref strErrore, null);
				}
				catch (Exception exc)
				{
					ProjectData.SetProjectError(exc);
					// Errors are swallowed, so -1 is returned if LegNuma throws.
					ProjectData.ClearProjectError();
				}

				return Modifica;
			}
		}
	}
	public class RigaCA
	{
		public int ContoCA;
		public string DescrContoCA;
		public int Commessa;
		public string DescrCommessa;
		public int CodCena;
		public string DescrCena;
		public string CodFamiglia;
		public string DescrFamiglia;
		public decimal Perc;
		public string RichiestaDate;

		public RigaCA()
		{
			// CodFamiglia starts as a single space, not null.
			CodFamiglia = " ";
		}
	}
	public enum NomiTabelle
	{
		Ordini = 0,
		Contratti = 1,
		Convenzioni = 2,
		Ricezione = 3,
		FattureCollegate = 4
	}
}
