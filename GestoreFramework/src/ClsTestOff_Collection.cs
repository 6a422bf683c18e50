/*
 * A List of ClsTestOff with one extra integer, TotaleRighePerPaginazione, kept beside the items;
 * GetAllCollection fills the list and leaves that value at its default 0.
 */
using System;
using System.Collections.Generic;

namespace GestoreFramework
{
	[Serializable()]
	public class ClsTestOff_Collection : System.Collections.Generic.List<ClsTestOff>
	{
		#region Variabili private

		private int _totaleRighePerPaginazione;

		#endregion

		#region Costruttori e distruttori

		public ClsTestOff_Collection() { }

		#endregion

		#region Funzioni e variabili get\set all'interno delle properties

		public int TotaleRighePerPaginazione
		{
			get { return _totaleRighePerPaginazione; }
			set { _totaleRighePerPaginazione = value; }
		}//fine della proprietà

		#endregion
	}// fine della classe ClsTestOff_Collection
}// fine del namespace
