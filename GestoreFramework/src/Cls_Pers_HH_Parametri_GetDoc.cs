/*
 * Holds the configuration row of the HH_Parametri_GetDoc table: the category code, the names of
 * the client, date, year, series and number fields used by the document extraction, a working
 * folder and a day count. Each static helper reads every row and acts only when there is exactly
 * one. With no rows, several rows or an exception, the helpers fall back to an empty path, a count
 * of 1 or doing nothing, and no error reaches the caller. ValorizzaRecord and ValorizzaClasseByDB
 * copy all ten fields one to one.
 */
using System;

namespace GestoreFramework
{
    public class Cls_Pers_HH_Parametri_GetDoc : Cls_Base
    {
        #region Campi
        private int? _Id;
        private string _NomeTabDDTEmessi;
        private string _CampoCodClienteDDTEm;
        private string _CampoDataDDTEm;
        private string _CampoAnnoDDTEm;
        private string _CampoSerieDDTEm;
        private string _CampoNumeroDDTEm;
        private string _CartellaBaseLavoro;
        private int? _CodiceCategoria;
        private int? _GiorniEstrazioneDocumenti;
        #endregion

        const string NomeClasse = "Cls_Pers_HH_Parametri_GetDoc";
        #region Properties
        public int? Id { get { return _Id; } set { _Id = value; } }
        public string NomeTabDDTEmessi { get { return _NomeTabDDTEmessi; } set { _NomeTabDDTEmessi = value; } }
        public string CampoCodClienteDDTEm { get { return _CampoCodClienteDDTEm; } set { _CampoCodClienteDDTEm = value; } }
        public string CampoDataDDTEm { get { return _CampoDataDDTEm; } set { _CampoDataDDTEm = value; } }
        public string CampoAnnoDDTEm { get { return _CampoAnnoDDTEm; } set { _CampoAnnoDDTEm = value; } }
        public string CampoSerieDDTEm { get { return _CampoSerieDDTEm; } set { _CampoSerieDDTEm = value; } }
        public string CampoNumeroDDTEm { get { return _CampoNumeroDDTEm; } set { _CampoNumeroDDTEm = value; } }
        public string CartellaBaseLavoro { get { return _CartellaBaseLavoro; } set { _CartellaBaseLavoro = value; } }
        public int? CodiceCategoria { get { return _CodiceCategoria; } set { _CodiceCategoria = value; } }
        public int? GiorniEstrazioneDocumenti { get { return _GiorniEstrazioneDocumenti; } set { _GiorniEstrazioneDocumenti = value; } }

        #endregion

        #region Constructors
        public Cls_Pers_HH_Parametri_GetDoc() : base()
        { }

        /// <summary>
        /// passare this dal chiamante
        /// </summary>
        public Cls_Pers_HH_Parametri_GetDoc(object senderPerGestore) : base(senderPerGestore)
        { }

        private DB.HH_Parametri_GetDoc ValorizzaRecord()
        {
            DB.HH_Parametri_GetDoc result = new DB.HH_Parametri_GetDoc
            {   Id = this.Id, 
                NomeTabDDTEmessi = this.NomeTabDDTEmessi, 
                CampoCodClienteDDTEm = this.CampoCodClienteDDTEm, 
                CampoDataDDTEm = this.CampoDataDDTEm, 
                CampoAnnoDDTEm = this.CampoAnnoDDTEm, 
                CampoSerieDDTEm = this.CampoSerieDDTEm, 
                CampoNumeroDDTEm = this.CampoNumeroDDTEm, 
                CartellaBaseLavoro = this.CartellaBaseLavoro, 
                CodiceCategoria = this.CodiceCategoria,
                GiorniEstrazioneDocumenti = this.GiorniEstrazioneDocumenti
            };
            return result;
        }

        private static Cls_Pers_HH_Parametri_GetDoc ValorizzaClasseByDB(DB.HH_Parametri_GetDoc objDb)
        {
            
			Cls_Pers_HH_Parametri_GetDoc item = new Cls_Pers_HH_Parametri_GetDoc
            {   Id = objDb.Id, 
                NomeTabDDTEmessi = objDb.NomeTabDDTEmessi, 
                CampoCodClienteDDTEm = objDb.CampoCodClienteDDTEm, 
                CampoDataDDTEm = objDb.CampoDataDDTEm, 
                CampoAnnoDDTEm = objDb.CampoAnnoDDTEm, 
                CampoSerieDDTEm = objDb.CampoSerieDDTEm, 
                CampoNumeroDDTEm = objDb.CampoNumeroDDTEm, 
                CartellaBaseLavoro = objDb.CartellaBaseLavoro, 
                CodiceCategoria = objDb.CodiceCategoria,
                GiorniEstrazioneDocumenti = objDb.GiorniEstrazioneDocumenti
            };
            return item;
        }
        #endregion

        /// <summary>
        /// Returns the configured working folder. It returns an empty string when the table is
        /// empty, has more than one row or cannot be read, and returns null when the stored value
        /// is null.
        /// </summary>
        public static string GetPathLavoro()
        {	
            try
            {
                DB.HH_Parametri_GetDoc_Collection parametri = DB.HH_Parametri_GetDoc.GetAllCollection();
			    if( parametri == null || parametri.Count == 0)
			    {
				    return "";
			    }
			    if(parametri.Count != 1)
                {
				    return "";
                }
                return parametri[0].CartellaBaseLavoro;
            }
            catch (Exception ex)
            {
                return "";
            }
        }


        /// <summary>
        /// Returns the configured day count. It falls back to 1 when the table does not hold
        /// exactly one row, the value is null or reading fails, but a stored 0 or negative value is
        /// returned unchanged.
        /// </summary>
        public static int GetGiorni()
        {
            try
            {
                DB.HH_Parametri_GetDoc_Collection parametri = DB.HH_Parametri_GetDoc.GetAllCollection();
                if (parametri == null || parametri.Count == 0)
                {
                    return 1;
                }
                if (parametri.Count != 1)
                {
                    return 1;
                }
                if(!parametri[0].GiorniEstrazioneDocumenti.HasValue)
                {
                    return 1;
                }
                return parametri[0].GiorniEstrazioneDocumenti.Value;
            }
            catch (Exception ex)
            {
                return 1;
            }
        }

        /// <summary>
        /// Stores PathBase as the working folder by updating the DB row directly. With no rows,
        /// several rows or an exception, nothing is written and the caller is not told.
        /// </summary>
        public static void SetPathLavoro(string PathBase)
        {
            try
            {
                DB.HH_Parametri_GetDoc_Collection parametri = DB.HH_Parametri_GetDoc.GetAllCollection();
                if (parametri == null || parametri.Count == 0)
                {
                    return;
                }
                if (parametri.Count != 1)
                {
                    return;
                }
                parametri[0].CartellaBaseLavoro = PathBase;
                parametri[0].Update();
            }
            catch (Exception ex)
            {

     
            }
        }
    }


}
