/*
 * Groups one Barcode_MappaturaTesta object with one Barcode_MappaturaCorpo_Collection so both can
 * be passed as a single value. The constructor sets neither, so both stay at their default until a
 * caller assigns them through the setters.
 */
using System.Data.SqlClient;

namespace DB
{
    #region ClsBarcodeMappatura Class

    public class ClsBarcodeMappatura
    {
        #region Dichiarazione Variabili
        private Barcode_MappaturaTesta testaDB;
        private Barcode_MappaturaCorpo_Collection lstCorpoDB;
        #endregion
        #region Proprietà
        public Barcode_MappaturaTesta TestaDB
        {
            get { return testaDB; }
            set { testaDB = value; }
        }
        public Barcode_MappaturaCorpo_Collection LstCorpoDB
        {
            get { return lstCorpoDB; }
            set { lstCorpoDB = value; }
        }

        #endregion

        #region Costruttori

        public ClsBarcodeMappatura()
        {
        }

        #endregion
    }
	#endregion
}
