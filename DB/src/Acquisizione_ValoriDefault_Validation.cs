/*
 * Declares an empty validation class with a parameterless constructor and no members that check
 * anything.
 */
using System;

namespace DB
{
	public class Acquisizione_ValoriDefault_Validation
	{
		#region Costruttori
		
		public Acquisizione_ValoriDefault_Validation()
		{
		}
		
		#endregion Costruttori
		#region Validate Metodi Boolean
	
		#endregion Validate
		
		#region Validate Metodi void
	
		#endregion Validate
		
		#region Funzioni Aggiuntive
		
		#endregion Funzioni Aggiuntive
	}
}
