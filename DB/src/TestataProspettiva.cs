/*
 * Adds lookups to TestataProspettiva that draw on related tables. GetProgressivo reads a counter
 * from Progressivi, and GetByDescrizione filters on Descrizione. The category methods combine a
 * Codice IN query with permission rows from DirittiDitta, DirittiGruppi, DirittiGruppiDitta,
 * Gruppi_AssociazioneUtenti and UtenteVisibilita. They return category codes as List<int>, so
 * GetCategorieTestataInLista can narrow its result to the codes a user may see.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Data.SqlClient;
using System.Data;

namespace DB
{
    partial class TestataProspettiva
    {
        /// <summary>
        /// Returns one more than the Progressivo in the first Progressivi row with Tipologia 'C';
        /// for example, a stored 7 gives 8. When the query yields no table or no rows, a row with
        /// Progressivo 0 is inserted and the result is 1. The method reads but never writes the
        /// incremented value back.
        /// </summary>
        static public int GetProgressivo()
        {
            string commSql = "SELECT * " +
                            "FROM   Progressivi " +
                            "WHERE     (Tipologia = 'C')";

            bool rigaCreata = false;
            int prog = 0;

            DataTable dso = TnetSql.ExecuteReader(commSql);
            if (dso == null)
            {
                rigaCreata = true;
            }
            else
            {
                if (dso.Rows.Count == 0)
                {
                    rigaCreata = true;
                }
                else
                {
                    // The value passes through ToString before conversion, so a NULL Progressivo
                    // becomes an empty string and Convert.ToInt32 throws FormatException.
                    prog = Convert.ToInt32(dso.Rows[0]["Progressivo"].ToString());
                }
            }

            if (rigaCreata)
            {
                //inserisco una riga di Default
                commSql = "INSERT INTO Progressivi (Tipologia, Codice, Progressivo) Values ('C', 0, 0)";
                TnetSql.ExecuteNonQuery(commSql);
            }



            return (prog + 1);
        }

        /// <summary>
        /// Equality match on Descrizione. When several rows share a description, the first one the
        /// query returns is used; null means no match.
        /// </summary>
        static public TestataProspettiva GetByDescrizione(object par_Descrizione)
        {
            TestataProspettiva_Query query = new TestataProspettiva_Query();

            query.AddWhereUguale("Descrizione", par_Descrizione);

            TestataProspettiva_Collection coll = query.GetCollection();
            if (coll.Count > 0)
                return coll[0];
            else
                return null;
        }

        /// <summary>
        /// A null codCategorie returns null rather than an empty collection. With bvisibiliUtente,
        /// the rows found are narrowed to those whose Codice is among the categories par_Utente may
        /// read in par_Ditta, asked for without a category filter and without the write or copy
        /// conditions.
        /// </summary>
        static public TestataProspettiva_Collection GetCategorieTestataInLista(string[] codCategorie, bool bvisibiliUtente, object par_Utente, object par_Ditta)
        {

            TestataProspettiva_Query query = new TestataProspettiva_Query();
            TestataProspettiva_Collection terReturn;


            if (codCategorie != null)
            {
                query.AddWhereIn(Columns.Codice, codCategorie);
            }
            else return null;

            terReturn = query.GetCollection();

            if (bvisibiliUtente)
            {

                /*
                 Viene filtrata la visibilià delle categorie rispetto all'utente
                 */
                List<int> catVisibiliUtente =

                    GetCategorieAssociateAUtente(par_Utente, par_Ditta, null,
                  false);

                /*aggiunto per la visibilita per singolo utente */
                List<TestataProspettiva> listotemp = terReturn.FindAll(delegate(TestataProspettiva x) { return catVisibiliUtente.Contains(Convert.ToInt32(x.Codice.Value)); });

                // Surviving rows are copied into a fresh collection in their original order, so
                // TotaleRighePerPaginazione on the queried collection is not carried over.
                terReturn = new TestataProspettiva_Collection();
                foreach (TestataProspettiva item in listotemp)
                {
                    terReturn.Add(item);
                }
            }

            return terReturn;
        }


        /// <summary>
        /// Lists the distinct category codes (Tipo 'C') that DirittiDitta grants par_Ditta with
        /// read or write rights; with bScrittura only codes with Scrittura 'S' remain. A null
        /// DataTable from TnetSql gives an empty list.
        /// </summary>
        static public List<int> GetCategorieAssociateADitta(object par_Ditta,
            bool bScrittura)
        {
            SqlCommand cmd = new SqlCommand();
            List<int> categorieListaRitorno = new List<int>();
            string commSql = "  select DISTINCT Codice as codiceCategoria " +
            " from DirittiDitta " +
           " WHERE      (DirittiDitta.Ditta = @Ditta) " +
                 "   and  DirittiDitta.Tipo ='C' " +
               "   AND  (DirittiDitta.Lettura = 'S' or DirittiDitta.Scrittura='S')";

            if (bScrittura)
            {
                commSql += "  AND (DirittiDitta.Scrittura = 'S') ";
            }

            cmd.CommandText = commSql;

            SqlParameter parDitta = new SqlParameter("@Ditta", par_Ditta);
            parDitta.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(parDitta);


            DataTable dt = TnetSql.ExecuteReader(cmd);

            if (dt != null)
            {

                categorieListaRitorno = (from row in dt.AsEnumerable()
                                         select Convert.ToInt32(row["codiceCategoria"])).ToList<int>();
            }

            return categorieListaRitorno;

        }

        /// <summary>
        /// Passes bCopia as false, so per-user visibility from UtenteVisibilita is merged into the
        /// result.
        /// </summary>
        static public List<int> GetCategorieAssociateAUtente(object par_Utente, object par_Ditta, object par_CodCategoria,
            bool bScrittura)
        {
            return GetCategorieAssociateAUtente(par_Utente, par_Ditta, par_CodCategoria, bScrittura, false);
        }

        /// <summary>
        /// Returns a category only when the user's group rights, the company rights and the
        /// group-for-company rights all allow read or write. bScrittura demands Scrittura 'S' at
        /// all three levels, and bCopia also demands CopiaFile 'S' on the group right. A non-null
        /// par_CodCategoria narrows the result to that one code.
        /// </summary>
        static public List<int> GetCategorieAssociateAUtente(object par_Utente,
            object par_Ditta,
            object par_CodCategoria,
            bool bScrittura, bool bCopia)
        {
            SqlCommand cmd = new SqlCommand();
            List<int> categorieListaRitorno = new List<int>();
            string commSql = " SELECT DISTINCT DirittiGruppi.Codice as codiceCategoria " +
            " FROM         Gruppi_AssociazioneUtenti " +
            " INNER JOIN " +
            " DirittiGruppi  " +
            " ON Gruppi_AssociazioneUtenti.CodGruppo = DirittiGruppi.CodGruppo " +
            " INNER JOIN " +
             "DirittiDitta " +
            " ON DirittiGruppi.Tipo = DirittiDitta.Tipo AND DirittiGruppi.Codice = DirittiDitta.Codice " +
            " INNER JOIN " +
             " DirittiGruppiDitta " +
             " ON " +
             "Gruppi_AssociazioneUtenti.CodGruppo = DirittiGruppiDitta.CodGruppo AND DirittiDitta.Ditta = DirittiGruppiDitta.CodiceDitta" +
           "  WHERE     (Gruppi_AssociazioneUtenti.Utente = @Utente) " +
            "  AND (DirittiDitta.Ditta = @Ditta)" +
            "  AND (DirittiGruppi.Tipo = 'C') " +
           "  AND (DirittiDitta.Lettura = 'S' or DirittiDitta.Scrittura='S')" +
          "  AND (DirittiGruppi.Lettura = 'S' or DirittiGruppi.Scrittura = 'S')" +
            " AND (DirittiGruppiDitta.Lettura = 'S' or DirittiGruppiDitta.Scrittura = 'S')";

            if (bScrittura)
            {
                commSql += " AND (DirittiGruppi.Scrittura = 'S') AND (DirittiDitta.Scrittura = 'S')" +
                           " and (DirittiGruppiDitta.Scrittura = 'S') ";
            }

            if (bCopia)
            {
                commSql = commSql + " AND (DirittiGruppi.CopiaFile = 'S')";
            }

            if (par_CodCategoria != null)
            {
                commSql = commSql + " And DirittiGruppi.Codice =@CodCategoria";
                SqlParameter parCodDoc = new SqlParameter("@CodCategoria", par_CodCategoria);
                parCodDoc.SqlDbType = SqlDbType.Int;
                cmd.Parameters.Add(parCodDoc);

            }
            cmd.CommandText = commSql;

            SqlParameter parUtente = new SqlParameter("@Utente", par_Utente);
            parUtente.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(parUtente);

            SqlParameter parDitta = new SqlParameter("@Ditta", par_Ditta);
            parDitta.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(parDitta);

            DataTable dt = TnetSql.ExecuteReader(cmd);
            if (dt != null && dt.Rows.Count > 0)
            {

                categorieListaRitorno = (from row in dt.AsEnumerable()
                                         select Convert.ToInt32(row["codiceCategoria"])).ToList<int>();


            }
            // Without bCopia, categories assigned directly to the user through UtenteVisibilita
            // are appended when not already present; par_Ditta is not passed there. A first-column
            // value that doesn't parse leaves nCodCat at 0, so 0 can be added to the list.
            if (!bCopia)
            {
                DataTable ta1 = UtenteVisibilita.GetCategoriaByUtenteDitta(par_Utente, bScrittura, par_CodCategoria);
                if (ta1 != null && ta1.Rows.Count > 0)
                {
                    foreach (DataRow dtr in ta1.Rows)
                    {
                        int nCodCat = 0;
                        Int32.TryParse(dtr[0].ToString(), out nCodCat);
                        if (!categorieListaRitorno.Contains(nCodCat))
                            categorieListaRitorno.Add(nCodCat);

                    }
                }
            }
            return categorieListaRitorno;

        }
    }
}
