using System;

namespace ChilkatWrapper
{
	public class Crypt2Wrapper : ChilkatBaseWrapper
	{
		public Crypt2Wrapper (string pathAssemblyChilkat)
		{
			_pathAssemblyChilkat = pathAssemblyChilkat;
			_classDinamicInvoc = DynaInvoke.GetClassReference (pathAssemblyChilkat, "Crypt2");
		}

		public Boolean UnlockComponent()
		{
			if (_classDinamicInvoc != null) {
				object[] param = new object[1];
				param [0] = ChilkatBaseWrapper.KeyChilkatDotNet4_Crypt2;
				return (bool)DynaInvoke.InvokeMethod (_classDinamicInvoc, "UnlockComponent", param );
			}
			return false;
		}

		/// <summary>
		/// Verifica i Pkcs7Mime
		/// </summary>
		/// <param name="pathFileFirmatoInput">è l'url del file firmato da verificare (ATTENZIONE : non signedBytes)</param>
		/// <param name="pathFileEstratto"> Il  file firmato viene esatratto e scritto su di un file su disco. Il percorso a questo file è restituito da questo parametro (ATTENZIONE : non signedBytes)</param>
		/// <returns>true se la verifica è andata a buon fine</returns>
		public Boolean VerifyP7M (string pathFileFirmatoInput, string pathFileEstratto)
		{
			if (_classDinamicInvoc != null) {
				object[] param = new object[2];
				param [0] = pathFileFirmatoInput;
				param [1] = pathFileEstratto;
				return (bool)DynaInvoke.InvokeMethod (_classDinamicInvoc, "VerifyP7M", param );
			}
			return false;
		}
	}
}
