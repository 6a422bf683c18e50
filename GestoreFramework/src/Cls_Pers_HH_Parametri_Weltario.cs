/*
 * Reads a category code and a barcode field name from the first row of the HH_Parametri_Weltario
 * table and hands them back through ref parameters.
 */
using System;

namespace GestoreFramework
{
    public class Cls_Pers_HH_Parametri_Weltario : Cls_Base
    {
        #region Campi
        private int? _Id;
        private int? _CodCategoriaSchedeMatricola;
        private string _NomeCampoBarcodeSchedeMatr;

        #endregion

        #region Properties
        public int? Id { get { return _Id; } set { _Id = value; } }
        public int? CodCategoriaSchedeMatricola { get { return _CodCategoriaSchedeMatricola; } set { _CodCategoriaSchedeMatricola = value; } }
        public string NomeCampoBarcodeSchedeMatr { get { return _NomeCampoBarcodeSchedeMatr; } set { _NomeCampoBarcodeSchedeMatr = value; } }

        #endregion

        /// <summary>
        /// The return value only says whether reading succeeded, while bTrovato says whether usable
        /// settings were found. bTrovato is true only when row 0 has both a category code and a
        /// non-empty field name. An empty table returns true with bTrovato false, and in every
        /// not-found case codCategoria and nomeCampoCodMatricola keep the caller's values.
        /// </summary>
        public static bool TrovaCodiceCategoriaArchSchedeMatricola(ref bool bTrovato, ref int codCategoria,ref string nomeCampoCodMatricola)
        {
            
            try
            {
                bTrovato = false;

                DB.HH_Parametri_Weltario_Collection parametri = DB.HH_Parametri_Weltario.GetAllCollection();
                if (parametri == null || parametri.Count == 0)
                {
                    return true;
                }
                if(parametri[0].CodCategoriaSchedeMatricola.HasValue && !String.IsNullOrEmpty(parametri[0].NomeCampoBarcodeSchedeMatr))
                {
                    bTrovato = true;
                    codCategoria = parametri[0].CodCategoriaSchedeMatricola.Value;
                    nomeCampoCodMatricola = parametri[0].NomeCampoBarcodeSchedeMatr;
                }
                
                return true;

            }
            catch (Exception ex)
            {
                return false;
            }            
        }
    }
}
