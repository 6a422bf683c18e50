using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Data.SqlTypes;
using System.Linq;

namespace DB
{
    /// <summary>
    /// Represents a strongly typed list of instances of the <see cref="As_CategorieDocumentiCorpo"/> class.
    /// </summary> 
    [Serializable]
    public class As_CategorieDocumentiCorpo_Collection : List<As_CategorieDocumentiCorpo>
    {
        private int _totaleRighePerPaginazione;

        public bool Save(int coodiceCategoria, int codTipoDocumento, string codClasseRaggruppamento, bool bRendiCampiCategoriaObbligatori, out String Err)
        {
            Err = string.Empty;

            List<int> listaCampiTipoDocumentoObbligatori = new List<int>();

            if (bRendiCampiCategoriaObbligatori)
            {
                //verifico quali sono i campi del tipo documento a cui attribuire obbligatorietà
                System.Data.DataTable dt4 = TnetSql.ExecuteReader("select CodCampo from AS_TipiDocumento_Corpo where   CodCampoObbligatorietaAlternativa>0  and CodTipoDocumento=" + codTipoDocumento);
                if (dt4 != null && dt4.Rows.Count > 0)
                {
                    listaCampiTipoDocumentoObbligatori = dt4.AsEnumerable().Select(x => Convert.ToInt32(x[0])).ToList();
                }
            }
            TnetSqlCommandCollection cc = new TnetSqlCommandCollection();

            System.Data.SqlClient.SqlCommand cmdEliminaCampi = new System.Data.SqlClient.SqlCommand();

            System.Data.SqlClient.SqlParameter ParCodCategoria = new System.Data.SqlClient.SqlParameter("@CodCategoria", coodiceCategoria);
            ParCodCategoria.SqlDbType = System.Data.SqlDbType.Int;
            cmdEliminaCampi.Parameters.Add(ParCodCategoria);

            cmdEliminaCampi.CommandText = "DELETE AS_CampiCategorie WHERE CodCategoria = @CodCategoria";
            cc.AddCommand(cmdEliminaCampi);

            bool esisteAltrimenti = false;

            //ELIMINA IL VECCHIO RECORD
            //verifica che il codice della categoria che devo inserire non sia già esistente, elimino il record con quel codice. In una nuova categoria, per esmpio il numero di categoria è 999, 
            //poichè io non so ancora che valore avrà quella categoria faccio questa operazione per eliminare questo elemento prima pc inserirne un altro con codice 999.

            AS_Categorie catDaEliminare = AS_Categorie.GetByCodCategoria(coodiceCategoria);
            if (catDaEliminare != null)
            {

                SqlCommand cmdCatDaEliminare = catDaEliminare.GetDeleteCommand();
                cc.AddCommand(cmdCatDaEliminare);
            }

            //INSERISCE UN NUOVO RECORD PER LA CATEGORIA in AS_CATEGORIE
            AS_Categorie recordCategoria = new AS_Categorie();
            recordCategoria.CodCategoria = coodiceCategoria; // al posto di SetNewCode() 
            recordCategoria.CodClasseRaggruppamento = codClasseRaggruppamento;
            recordCategoria.CodTipoDocumento = codTipoDocumento;



            //inserisco i nuovi record in as_campicategorie, in pratica instauro il legame tra documento e categoria 

            foreach (As_CategorieDocumentiCorpo row in this)
            {
                if (row.Expr10 != null)
                {
                    esisteAltrimenti = true;
                    break;
                }
            }

            if (esisteAltrimenti)
            {
                SqlCommand cmdCategoria = recordCategoria.GetInsertCommand();
                cc.AddCommand(cmdCategoria);
            }



            foreach (As_CategorieDocumentiCorpo row in this)
            {

                if (row.Expr10 != null)
                {
                    AS_CampiCategorie item = new AS_CampiCategorie();
                    item.CodCampoCategoria = row.NumCampo;
                    item.CodCampoTipoDocumento = row.Expr10;
                    item.CodCategoria = row.CodScheda;

                    SqlCommand cmdCampiCategoria = item.GetInsertCommand();
                    cc.AddCommand(cmdCampiCategoria);

                }
            }
            if (bRendiCampiCategoriaObbligatori)
            {
                System.Data.SqlClient.SqlCommand cmdRendiCampiCategoriaObbligatoria = new System.Data.SqlClient.SqlCommand();

                System.Data.SqlClient.SqlParameter ParCodScheda = new System.Data.SqlClient.SqlParameter("@CodScheda", coodiceCategoria);
                ParCodScheda.SqlDbType = System.Data.SqlDbType.Int;
                cmdRendiCampiCategoriaObbligatoria.Parameters.Add(ParCodScheda);

                //la parte  ( AS_TipiDocumento_Corpo.CodCampoObbligatorietaAlternativa is null or  AS_TipiDocumento_Corpo.CodCampoObbligatorietaAlternativa =0 )  proteggo i campi in cui la categori aha impostato un onbbligatorietà alternativa . in pratica non devo rendere obbligatorio il campodella categoria che ha valore obbligatorietà alternativa
                string sqlCampiCategoriaDaObbligatorio = @"update  StrutturaProspettive set Obbligatorio='S'  where CodScheda=@CodScheda ";
                sqlCampiCategoriaDaObbligatorio += @"                                                           and numcampo in ( ";
                sqlCampiCategoriaDaObbligatorio += @" SELECT CodCampoCategoria FROM            AS_Categorie ";
                sqlCampiCategoriaDaObbligatorio += @" INNER JOIN AS_CampiCategorie ON AS_Categorie.CodCategoria = AS_CampiCategorie.CodCategoria ";
                sqlCampiCategoriaDaObbligatorio += @" INNER JOIN AS_TipiDocumento_Corpo ON AS_Categorie.CodTipoDocumento = AS_TipiDocumento_Corpo.CodTipoDocumento AND ";
                sqlCampiCategoriaDaObbligatorio += @" AS_CampiCategorie.CodCampoTipoDocumento = AS_TipiDocumento_Corpo.CodCampo ";
                sqlCampiCategoriaDaObbligatorio += @" WHERE        (AS_Categorie.CodCategoria = @CodScheda) AND ( AS_TipiDocumento_Corpo.CodCampoObbligatorietaAlternativa is null or  AS_TipiDocumento_Corpo.CodCampoObbligatorietaAlternativa =0 )";
                sqlCampiCategoriaDaObbligatorio += " )";
                cmdRendiCampiCategoriaObbligatoria.CommandText = sqlCampiCategoriaDaObbligatorio;

                cc.AddCommand(cmdRendiCampiCategoriaObbligatoria);

            }

            TnetSql.ExecuteTransaction(cc);

            return true;
        }

        public As_CategorieDocumentiCorpo_Collection()
        {
        }

        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }

    }
}
