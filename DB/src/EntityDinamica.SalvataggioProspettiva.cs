/*
 * Saves a category definition (header, field rows, rights, file-name rules, visibility,
 * associations and barcode mappings) by queuing SQL commands in one TnetSqlCommandCollection and
 * passing them all to TnetSql.ExecuteTransaction at the end, so any early return sends nothing to
 * the database. Insertion writes the header and fields and creates the physical category table
 * with its primary key. Modification compares the stored fields with the incoming list and
 * deletes, updates or inserts field rows. It then rebuilds the table through a temporary copy and
 * fills newly linked columns from their base tables. Both operations then replace rights, rules,
 * associations and barcode mappings; any exception turns into a false result with its message in
 * errore. The small helpers compute the highest field number, bracket-quote identifiers and look
 * up fields; the last method runs a multifile lookup query into a DataTable.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Linq;
using Utility;
namespace DB
{
    public static partial class EntityDinamica
    {

        #region Salvataggio Prospettiva


        /// <summary>
        /// Returns true when the queued commands ran without throwing; on a validation failure or
        /// exception it returns false with the reason in errore. Operations other than Inserimento
        /// and Modifica skip both field branches but still run the rights, rules, associations and
        /// barcode steps.
        /// </summary>
        public static bool EseguiSalvataggioCategoria(ClsStrutture.enumOperazione operazione, TestataProspettiva recordTestataProspettiva,
                                                      List<StrutturaProspettive> lstStrutturaProspettiva, List<DirittiGruppi> lstDirittiGruppi,
            List<DirittiDitta> lstDirittiDitta, List<RegolaNomeFile> lstRegolaNomeFile, List<UtenteVisibilita> lstUtenteVisibilita, AS_Categorie associazioneCategorie,
            List<AS_CampiCategorie> lstAssociazioneCampiCategoria, List<ClsBarcodeMappatura> lstBarcodeMappatura, out string errore)
        {
            errore = string.Empty;
            bool esito = true;
            // Every write below is only added to this collection; nothing reaches the database
            // until ExecuteTransaction near the end, so each return false before that point leaves
            // the database untouched.
            TnetSqlCommandCollection tcmNew = new TnetSqlCommandCollection();

            try
            {



                string collegamentiGestionale = string.Empty;
                string vecchioNomeNuovaTabella = string.Empty;
                string nuovoAssociazioneCampi = string.Empty;
                string spostamentoValoriTabella = string.Empty;
                List<object> unicode = new List<object>();
                // Columns of the primary key that InserisciChiavePrimaria adds to each category
                // table built here, both on insertion and after the rebuild on modification.
                string lstCampiChiavePrimaria = "[IdCampo],[CodiceDitta]";
                List<StrutturaProspettive> lstStrutturaProspettiveUpdate = new List<StrutturaProspettive>();
                List<StrutturaProspettive> lstStrutturaProspettiveCampoAggiuntivo = new List<StrutturaProspettive>();

                List<StrutturaProspettive> lstNewStrutturaProspettive = new List<StrutturaProspettive>();

                // Set to the category code in the Inserimento and Modifica branches and later used
                // to select and tag the barcode mapping rows; it stays 0 for any other operation.
                int? categoria = 0;

                // Highest NumCampo in the incoming list, with null numbers counted as 0; for
                // example numbers 3, 7 and null give 7, and an empty list gives 0.
                int maxNumCampo = MaxNumCampo(lstStrutturaProspettiva);


                if (operazione == ClsStrutture.enumOperazione.Inserimento)
                {
                    // A header already stored under the same code makes the insertion fail before
                    // any command is queued.
                    TestataProspettiva testataProspettivaDB = TestataProspettiva.GetByPk(recordTestataProspettiva.Codice);

                    if (testataProspettivaDB != null)
                    {
                        errore = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.MSG_GIA_PRESENTE, recordTestataProspettiva.Codice.ToString());
                        return false;
                    }
                    else
                    {
                        // From here on the incoming header is the one written and read for its
                        // code.
                        testataProspettivaDB = recordTestataProspettiva;
                    }




                    //Operazioni solo se ci sono campi in prospettiva
                    if (lstStrutturaProspettiva.Count() > 0 && ValidaListaStrutturaProspettiva(maxNumCampo, lstStrutturaProspettiva, recordTestataProspettiva.Codice) == "OK.")
                    {
                        ////inserisco testata
                        SqlCommand cmdTesta = testataProspettivaDB.GetInsertCommand();

                        // Reached only when the list has at least one field and
                        // ValidaListaStrutturaProspettiva returns exactly "OK."; any other text
                        // takes the else branch with a generic error.
                        tcmNew.AddCommand(cmdTesta);

                        categoria = testataProspettivaDB.Codice;

                        //Progressivo

                        Progressivi progCat = Progressivi.GetByPk("C", 0);
                        // The "C" progressive with code 0 is set to the code of the category being
                        // inserted, and its update runs in the same batch as the header insert.
                        progCat.Progressivo = testataProspettivaDB.Codice;


                        SqlCommand cmdUpCat = progCat.GetUpdateCommand();

                        tcmNew.AddCommand(cmdUpCat);

                        //inserisco prospettiva
                        for (int i = 0; i < lstStrutturaProspettiva.Count; i++)
                        {
                            SqlCommand cmdCampo = lstStrutturaProspettiva[i].GetInsertCommand();

                            tcmNew.AddCommand(cmdCampo);

                        }

                        //creo nuova tabella
                        SqlCommand cmdNuova = CreaScriptNuovaCategoria(recordTestataProspettiva.Descrizione, lstStrutturaProspettiva, false);

                        // The table is created from the incoming field list with the last argument
                        // false, while the rebuild on modification passes true for its temporary
                        // table.
                        tcmNew.AddCommand(cmdNuova);


                        //aggiungo chiave primaria
                        SqlCommand cmdChiave = new SqlCommand(InserisciChiavePrimaria(ClsStrutture.Prefisso.Categoria +
                                                                  recordTestataProspettiva.Descrizione, lstCampiChiavePrimaria, out errore));

                        // The key is built on the table named Prefisso.Categoria plus the
                        // description, the same name the create script above received through the
                        // description.
                        tcmNew.AddCommand(cmdChiave);

                        //progressivo righe
                        SqlCommand cmdProgressivo = new Progressivi { Codice = recordTestataProspettiva.Codice, Tipologia = "RC", Progressivo = 0 }.GetInsertCommand();
                        // Each new category gets its own "RC" progressive starting at 0; a later
                        // modification raises it by one.
                        tcmNew.AddCommand(cmdProgressivo);

                    }
                    else
                    {
                        errore = "Errore Categoria: campi della categoria non presenti o non validi, valorizzare il corpo. ";
                        return false;
                    }
                }

                if (operazione == ClsStrutture.enumOperazione.Modifica)
                {


                    TestataProspettiva testataProspettivaDB = TestataProspettiva.GetByPk(recordTestataProspettiva.Codice);

                    // The stored header supplies both the category code and, further down, the old
                    // description that names the table the data is copied from.
                    categoria = testataProspettivaDB.Codice;

                    //update testata
                    SqlCommand cmdTestataProspettiva = recordTestataProspettiva.GetUpdateCommand();
                    tcmNew.AddCommand(cmdTestataProspettiva);



                    // Stored field rows of the category, compared with the incoming list to find
                    // fields removed, kept or renamed.
                    StrutturaProspettive_Collection _StrutturaProspettive_Collection = StrutturaProspettive.GetByCodice(recordTestataProspettiva.Codice);
                    // A stored field is kept when some incoming field has the same NumCampo and
                    // CodScheda, or, failing that, the same positive CodTabella, CodCampo and
                    // CodGruppo; every stored field with no such partner is deleted with its
                    // dependent rows.
                    foreach (StrutturaProspettive campoDB in _StrutturaProspettive_Collection)
                    {
                        //verifico se i campi che erano presenti nella prospettiva sono stati cancellati

                        bool edit = true;

                        //Se il campo corrente risulta uno di quelli salvati prima, non lo cancello altrimenti
                        //lo cancello insieme alla sua tabella associata e anche alla relativa visibilita
                        foreach (StrutturaProspettive campoCorrente in lstStrutturaProspettiva)
                        {
                            if (campoDB.NumCampo == campoCorrente.NumCampo && campoDB.CodScheda == campoCorrente.CodScheda)
                            {
                                edit = false;
                            }

                            if (edit)
                            {
                                // A table-linked match also hands the stored NumCampo and
                                // CodScheda to the incoming field, so the later matching of
                                // additional and linked fields treats it as an existing column
                                // instead of a new one.
                                if (campoDB.CodTabella > 0 && campoDB.CodTabella == campoCorrente.CodTabella &&
                                    campoDB.CodCampo == campoCorrente.CodCampo && campoDB.CodGruppo == campoCorrente.CodGruppo)
                                {
                                    edit = false;
                                    campoCorrente.NumCampo = campoDB.NumCampo;
                                    campoCorrente.CodScheda = campoDB.CodScheda;
                                }
                            }
                        }

                        if (edit)
                        {
                            // Visibility rows of the category whose CodCampo equals the removed
                            // field's NumCampo are deleted along with the field.
                            UtenteVisibilita_Collection utenteVisibilita = UtenteVisibilita.GetByCategoria(recordTestataProspettiva.Codice);
                            if (utenteVisibilita != null)
                            {
                                List<UtenteVisibilita> lstUtenteVisibilitaCancel = utenteVisibilita.FindAll(
                                    delegate(UtenteVisibilita x)
                                    {
                                        return x.CodCampo.Value == campoDB.NumCampo;
                                    }
                                );

                                if (lstUtenteVisibilitaCancel != null)
                                {
                                    foreach (UtenteVisibilita l in lstUtenteVisibilitaCancel)
                                    {
                                        tcmNew.AddCommand(l.GetDeleteCommand());
                                    }
                                }
                            }


                            SqlCommand cmdCampo = campoDB.GetDeleteCommand();
                            tcmNew.AddCommand(cmdCampo);

                            //raccolgo i nomi dei campi cancellati

                            unicode.Add(campoDB.Nome);



                            //arricchisco la stringa per la costruzione delle nuove tabelle con i campi cancellati
                            vecchioNomeNuovaTabella = vecchioNomeNuovaTabella + "[" + campoDB.Nome + "] , ";

                            //cancello anche i collegamenti
                            BUS_Link_CampiOggetto_CampiCategoria_Collection doc_Bus = BUS_Link_CampiOggetto_CampiCategoria.GetByCodCatCodiceCampoBed(testataProspettivaDB.Codice, campoDB.NumCampo.Value);
                            if (doc_Bus != null)
                            {
                                foreach (BUS_Link_CampiOggetto_CampiCategoria b in doc_Bus)
                                {
                                    tcmNew.AddCommand(b.GetDeleteCommand());
                                }
                            }
                        }
                    }


                    //faccio l'update dei campi di sistema
                    List<StrutturaProspettive> campiMandatoriUpdate = lstStrutturaProspettiva.FindAll(
                        delegate(StrutturaProspettive c)
                        {
                            // System fields are those with CampoDiSistema "S"; each is either
                            // updated in place or added as a new row.
                            return c.CampoDiSistema == "S";
                        }
                    );

                    foreach (StrutturaProspettive campo in campiMandatoriUpdate)
                    {
                        // The stored row is looked up by category and name, so a system field is
                        // recognised by its name rather than its number.
                        StrutturaProspettive str = StrutturaProspettive.GetByCodiceNomeCampo
                            (categoria, campo.Nome);

                        if (str != null)
                        {
                            // Only visibility, mandatory flag and position are taken from the
                            // incoming field; every other stored property keeps its saved value.
                            str.NascondiAdUtente = campo.NascondiAdUtente;
                            str.Obbligatorio = campo.Obbligatorio;
                            str.Posizione = campo.Posizione;

                            SqlCommand cmdCampoSistema = str.GetUpdateCommand();

                            tcmNew.AddCommand(cmdCampoSistema);

                            ///raccolgo le colonne di campi di sistema
                            collegamentiGestionale = collegamentiGestionale + QuotaIdentificatore(campo.Nome) + " ,";

                        }
                        else
                        {
                            //aggiungo campo di sistema solo se numcampo è maggiore
                            //di quello massimo, questo perchè non si può accettare
                            //che un numero campo possa essere di sistema se ce ne
                            //risulta uno inserito dal sistema avanti
                            int numCampo = MaxNumCampo(lstStrutturaProspettiva) + 1;

                            lstStrutturaProspettiva[lstStrutturaProspettiva.IndexOf(campo)].NumCampo = numCampo;
                            // The insert is queued only when ValidaStrutturaProspettiva, which
                            // gets the number by reference, returns exactly "OK."; the new column
                            // is not added to the copy lists, so it starts empty.
                            if (ValidaStrutturaProspettiva(ref numCampo, campo, testataProspettivaDB.Codice) == "OK.")
                            {
                                SqlCommand cmdCampoSistema = campo.GetInsertCommand();
                                tcmNew.AddCommand(cmdCampoSistema);
                            }
                        }

                    }

                    //qui bisogna scegliere tra inserimento e ridenominazione dei campi
                    List<StrutturaProspettive> campiAggiuntiviUpdate = lstStrutturaProspettiva.FindAll(
                        delegate(StrutturaProspettive c)
                        {
                            // Additional fields are those with CampoAggiuntivo "S"; each either
                            // matches a stored row by number and sheet or is treated as new.
                            return c.CampoAggiuntivo == "S";
                        }
                    );


                    foreach (StrutturaProspettive c in campiAggiuntiviUpdate)
                    {
                        bool add = false;

                        foreach (StrutturaProspettive campoAggiuntivoDB in _StrutturaProspettive_Collection)
                        {
                            // On a match the stored name goes into the source list and the
                            // incoming name into the destination list at the same position, so a
                            // rename carries the data over: stored [Note] and incoming
                            // [Annotazioni] with the same NumCampo copy Note into Annotazioni.
                            if (c.CampoAggiuntivo == "S" && c.CodScheda.HasValue && c.NumCampo != 0 && campoAggiuntivoDB.NumCampo == c.NumCampo && campoAggiuntivoDB.CodScheda == c.CodScheda)
                            {
                                add = true;

                                //raccolgo le colonne di campi aggiuntivi per inserirle in nuova tabella
                                spostamentoValoriTabella = spostamentoValoriTabella + QuotaIdentificatore(campoAggiuntivoDB.Nome) + " ,";
                                nuovoAssociazioneCampi = nuovoAssociazioneCampi + QuotaIdentificatore(c.Nome) + " ,";

                                lstStrutturaProspettiveUpdate.Add(campoAggiuntivoDB);
                                lstStrutturaProspettiveCampoAggiuntivo.Add(c);

                            }
                        }








                        if (add)
                        {

                            // A matched additional field keeps its row and receives the incoming
                            // values through an update.
                            SqlCommand cmdCampoAgg = c.GetUpdateCommand();
                            tcmNew.AddCommand(cmdCampoAgg);


                        }
                        else
                        {
                            //se entro qui dentro il campo non è stato tenuto e si inseriscono tanti campi
                            //dentro _categorie quanti sono quelli selezionati con codscheda node anche
                            //se avevano campi di sistema ambigui con nome

                            lstNewStrutturaProspettive.Add(c);



                        }
                    }


                    //Prendo campi associati a tabelle

                    List<StrutturaProspettive> campiNormaliDinamici = lstStrutturaProspettiva.FindAll(
                       delegate(StrutturaProspettive c)
                       {
                           // Fields linked to a table are those with a non-null, non-zero
                           // CodTabella.
                           return c.CodTabella != 0 && c.CodTabella != null;
                       }
                    );


                    foreach (StrutturaProspettive campo in campiNormaliDinamici)
                    {
                        bool edit = false;

                        foreach (StrutturaProspettive campoUP in _StrutturaProspettive_Collection)
                        {


                            // Beyond number and sheet, the linked table and linked field must also
                            // match; pointing a field at a different table or field makes it a new
                            // column, per the comment below.
                            if (campo.CodScheda.HasValue && campo.NumCampo != 0 && campo.CodCampo == campoUP.CodCampo && campo.CodTabella == campoUP.CodTabella
                                && campoUP.NumCampo == campo.NumCampo && campoUP.CodScheda == campo.CodScheda)
                            {
                                //Campo mandatorio aggiuntivo: se si cambiano le tabelle associate il vecchio campo cessa di esistere e
                                //bisogna aggiungerne uno nuovo
                                edit = true;
                                // Same pairing as for additional fields: the old column name feeds
                                // the SELECT and the current name feeds the INSERT, position by
                                // position.
                                spostamentoValoriTabella = spostamentoValoriTabella + QuotaIdentificatore(campoUP.Nome) + " ,";
                                nuovoAssociazioneCampi = nuovoAssociazioneCampi + QuotaIdentificatore(campo.Nome) + " ,";
                                lstStrutturaProspettiveUpdate.Add(campoUP);
                                lstStrutturaProspettiveCampoAggiuntivo.Add(campo);


                            }

                        }



                        if (edit)
                        {
                            SqlCommand cmdUpdateCategoria = campo.GetUpdateCommand();
                            tcmNew.AddCommand(cmdUpdateCategoria);
                        }
                        else
                        {
                            // Linked fields without a stored counterpart are inserted as new rows
                            // and are filled later from their base tables.
                            lstNewStrutturaProspettive.Add(campo);
                        }

                    }


                    foreach (StrutturaProspettive c in lstNewStrutturaProspettive)
                    {
                        // New rows are tied to the category by setting CodScheda to its code
                        // before the insert command is built.
                        c.CodScheda = recordTestataProspettiva.Codice;
                        SqlCommand cmdInsert = c.GetInsertCommand();
                        tcmNew.AddCommand(cmdInsert);

                    }






                    //  ******************************************************************
                    //  	     						CREAZIONE NUOVA TABELLA  	
                    //  ******************************************************************


                    //elimino le virgole in fondo ai tre campi
                    if (nuovoAssociazioneCampi.Trim().EndsWith(","))
                        nuovoAssociazioneCampi = nuovoAssociazioneCampi.TrimEnd(',');
                    // TrimEnd removes only commas, so "[X] ,[Y] ," becomes "[X] ,[Y] " and the
                    // trailing space stays harmless.
                    if (spostamentoValoriTabella.Trim().EndsWith(","))
                        spostamentoValoriTabella = spostamentoValoriTabella.TrimEnd(',');
                    if (vecchioNomeNuovaTabella.Trim().EndsWith(","))
                        vecchioNomeNuovaTabella = vecchioNomeNuovaTabella.TrimEnd(',');




                    //Creo una nuova tabella col nome forzato per il momento
                    string nomeAppoggio = recordTestataProspettiva.Descrizione + "_Tempkkk";


                    //Creo, rinomino e invio dati _temkkk poi elimino vecchia tabella e rinomino _temkkk dandogli nome originale

                    SqlCommand cmdNuova = CreaScriptNuovaCategoria(nomeAppoggio, lstStrutturaProspettiva, true);

                    // The temporary table follows the full incoming list, including any field
                    // numbers reassigned above.
                    tcmNew.AddCommand(cmdNuova);

                    SqlCommand cmdChiave = new SqlCommand(InserisciChiavePrimaria(ClsStrutture.Prefisso.Categoria + nomeAppoggio,
                        lstCampiChiavePrimaria, out errore));

                    tcmNew.AddCommand(cmdChiave);

                    // Destination list: system columns followed by the current names of matched
                    // additional and linked fields; the source list below pairs them with the old
                    // names in the same order.
                    string ListaNomiCampi = collegamentiGestionale + nuovoAssociazioneCampi;

                    // The system prefix is never trimmed by itself, so this removes its last comma
                    // when no matched field follows; for example "[A] ,[B] ," becomes "[A] ,[B] ".
                    ListaNomiCampi = ListaNomiCampi.TrimEnd(',');

                    // Source list built in the same order as the destination, with old names in
                    // place of renamed ones, so each value lands in its renamed column.
                    string ListaNomiCampiOrigine = (collegamentiGestionale + spostamentoValoriTabella).TrimEnd(',');

                    //inserisco nella nuova TabGen
                    SqlCommand cmdTabGenInsert = new SqlCommand("INSERT INTO " + QuotaIdentificatore(ClsStrutture.Prefisso.Categoria + recordTestataProspettiva.Descrizione +
                                                 "_Tempkkk") + " ("
                                                 + ListaNomiCampi + ") SELECT " + ListaNomiCampiOrigine + " FROM " + QuotaIdentificatore(ClsStrutture.Prefisso.Categoria + testataProspettivaDB.Descrizione)
                                                 );


                    tcmNew.AddCommand(cmdTabGenInsert);

                    //drop vecchia tabKKK
                    SqlCommand cmdDrop = new SqlCommand("DROP TABLE " + QuotaIdentificatore(ClsStrutture.Prefisso.Categoria + testataProspettivaDB.Descrizione) + " ");
                    // The old table is dropped only after the copy command, so the batch order
                    // matters: moving the drop earlier would leave the INSERT with no source.
                    tcmNew.AddCommand(cmdDrop);

                    SqlCommand cmdDeleteChiavePrimaria = new SqlCommand(CancellaChiavePrimaria(ClsStrutture.Prefisso.Categoria + nomeAppoggio));
                    // The key is removed from the temporary table and recreated under the final
                    // name after the rename.
                    tcmNew.AddCommand(cmdDeleteChiavePrimaria);


                    //ridenominazione della nuova TabKKK in TabKey

                    SqlCommand cmdRinomina = new SqlCommand("EXECUTE sp_rename N'" + ("dbo." + QuotaIdentificatore(ClsStrutture.Prefisso.Categoria + nomeAppoggio)).Replace("'", "''") + "', N'" +
                                               (ClsStrutture.Prefisso.Categoria + recordTestataProspettiva.Descrizione).Replace("'", "''") + "', 'OBJECT'");
                    tcmNew.AddCommand(cmdRinomina);


                    SqlCommand cmdChiaveRin = new SqlCommand(InserisciChiavePrimaria(ClsStrutture.Prefisso.Categoria +
                                                             recordTestataProspettiva.Descrizione, lstCampiChiavePrimaria, out errore));
                    tcmNew.AddCommand(cmdChiaveRin);





                    // For each new field, the incoming primary-key field (ChiavePrimaria "S") with
                    // the same CodTabella and CodGruppo gives the join column; when several match,
                    // the last one in the list wins.
                    foreach (StrutturaProspettive campo in lstNewStrutturaProspettive)
                    {
                        CampiTabella countChiavePrimaria = null;
                        string campoChiavePrimaria1 = string.Empty;
                        foreach (StrutturaProspettive programma in lstStrutturaProspettiva)
                        {
                            if (programma.ChiavePrimaria == "S")
                                if (programma.CodTabella == campo.CodTabella && programma.CodGruppo == campo.CodGruppo)
                                {
                                    countChiavePrimaria = CampiTabella.GetByPk(campo.CodTabella, programma.CodCampo);
                                    campoChiavePrimaria1 = programma.Nome;
                                }
                        }

                        if (countChiavePrimaria != null)
                        {
                            // Base table and base column of the new field, used as the source of
                            // the values written into the category table.
                            Tabelle _Tabelle = Tabelle.GetByPk(campo.CodTabella);
                            CampiTabella campoTabella = CampiTabella.GetByPk(campo.CodTabella, campo.CodCampo);

                            // Only linked fields that are neither key fields nor additional fields
                            // are filled from their base table; other new fields stay empty after
                            // the rebuild.
                            if (campo.CodTabella != 0 && campo.ChiavePrimaria != "S" && campo.CampoAggiuntivo == "N")
                            {
                                //UPDATE DELLA TABELLA SU tabKKK con nuovi valori da 
                                string queryUpdateString = string.Empty;

                                string tabellaCategoria = QuotaIdentificatore(ClsStrutture.Prefisso.Categoria + recordTestataProspettiva.Descrizione);
                                string tabellaBase = QuotaIdentificatore(ClsStrutture.Prefisso.Tabella + _Tabelle.Descrizione);

                                // Builds UPDATE category SET [new field] = base.[base column] FROM
                                // category INNER JOIN base ON category.[key field] = base.[key
                                // column], so each row takes the base value matching its stored
                                // key.
                                queryUpdateString = "UPDATE " + tabellaCategoria + " SET " + QuotaIdentificatore(campo.Nome) + " = "
                                                    + tabellaBase + "." + QuotaIdentificatore(campoTabella.Nome) + " FROM  " + tabellaCategoria + " INNER JOIN " + tabellaBase +
                                                    " ON " + tabellaCategoria + "." + QuotaIdentificatore(campoChiavePrimaria1) + " = " + tabellaBase + "." + QuotaIdentificatore(countChiavePrimaria.Nome);

                                // Base tables whose Generale is "N" are joined also on
                                // CodiceDitta, keeping each company's rows apart; general tables
                                // join on the key alone.
                                if (_Tabelle.Generale == "N")
                                {
                                    queryUpdateString = queryUpdateString + "AND " + tabellaCategoria + ".CodiceDitta = " + tabellaBase
                                                        + ".CodiceDitta";
                                }

                                SqlCommand cmdUpadateFromTables = new SqlCommand(queryUpdateString);


                                tcmNew.AddCommand(cmdUpadateFromTables);
                            }
                        }
                    }



                    //Aggiorno il progressivo RC di quella categoria
                    Progressivi progressivi = Progressivi.GetByPk("RC", testataProspettivaDB.Codice);
                    if (progressivi != null)
                    {
                        // The "RC" progressive of the category is raised by one on each
                        // modification, and only when its row exists.
                        progressivi.Progressivo = progressivi.Progressivo + 1;
                        SqlCommand cmdUpProgRC = progressivi.GetUpdateCommand();
                        tcmNew.AddCommand(cmdUpProgRC);
                    }




                }

                // Group rights rows with code 0 are given the category code, so new rows need no
                // code from the caller.
                for (int i = 0; i < lstDirittiGruppi.Count; i++)
                {
                    if (lstDirittiGruppi[i].Codice == 0)
                    {
                        lstDirittiGruppi[i].Codice = recordTestataProspettiva.Codice;
                    }
                }

                // Each group must exist and each row must carry the category code with Tipo "C";
                // the first failure returns false before anything is executed.
                foreach (DirittiGruppi dg in lstDirittiGruppi)
                {
                    if (Gruppi_Anagrafe.GetByPk(dg.CodGruppo) == null)
                    {
                        errore = errore + Environment.NewLine + "Gruppo non trovato";
                        return false;
                    }
                    if (!(dg.Codice == recordTestataProspettiva.Codice && dg.Tipo == "C"))
                    {
                        errore = errore + " Codice e/o Tipo non sono uniformi in tutte le righe. " + Environment.NewLine;
                        return false;
                    }

                }

                // With a non-zero code the stored "C" rights are all deleted and the incoming ones
                // inserted as fresh copies, so the saved rights match the list exactly, and an
                // empty list clears them.
                if (recordTestataProspettiva.Codice != 0)
                {
                    DirittiGruppi_Collection dirGr = DirittiGruppi.GetByTipoCodice("C", recordTestataProspettiva.Codice);
                    TnetSqlCommandCollection tcmInner = new TnetSqlCommandCollection();
                    if (dirGr != null)
                    {

                        foreach (DirittiGruppi d in dirGr)
                        {
                            tcmNew.AddCommand(d.GetDeleteCommand());
                        }
                    }

                    // Only group, code, file copy, read, write and type are copied into each new
                    // row.
                    foreach (DirittiGruppi d in lstDirittiGruppi)
                    {
                        DirittiGruppi dg = new DirittiGruppi();

                        dg.CodGruppo = d.CodGruppo;
                        dg.Codice = d.Codice;
                        dg.CopiaFile = d.CopiaFile;
                        dg.Lettura = d.Lettura;
                        dg.Scrittura = d.Scrittura;
                        dg.Tipo = d.Tipo;
                        tcmNew.AddCommand(dg.GetInsertCommand());
                    }


                }

                // Company rights follow the same pattern as group rights: codes 0 take the
                // category code, then validation, then full replacement.
                for (int i = 0; i < lstDirittiDitta.Count; i++)
                {
                    if (lstDirittiDitta[i].Codice == 0)
                    {
                        lstDirittiDitta[i].Codice = recordTestataProspettiva.Codice;
                    }
                }

                foreach (DirittiDitta dg in lstDirittiDitta)
                {
                    // A company that cannot be found stops the save with "Ditta non trovata"
                    // before any command runs.
                    if (Ditte.GetByPk(dg.Ditta) == null)
                    {
                        errore = errore + Environment.NewLine + "Ditta non trovata";
                        return false;
                    }
                    if (!(dg.Codice == recordTestataProspettiva.Codice && dg.Tipo == "C"))
                    {
                        errore = errore + " Codice e/o Tipo non sono uniformi in tutte le righe. " + Environment.NewLine;
                        return false;
                    }

                }

                if (recordTestataProspettiva.Codice != 0)
                {
                    DirittiDitta_Collection dirDit = DirittiDitta.GetByTipoCodice("C", recordTestataProspettiva.Codice);
                    if (dirDit != null)
                    {

                        foreach (DirittiDitta d in dirDit)
                        {
                            tcmNew.AddCommand(d.GetDeleteCommand());
                        }
                    }

                    // Only company, code, read, write and type are copied into each new row.
                    foreach (DirittiDitta d in lstDirittiDitta)
                    {
                        DirittiDitta dd = new DirittiDitta();
                        dd.Ditta = d.Ditta;
                        dd.Codice = d.Codice;
                        dd.Lettura = d.Lettura;
                        dd.Scrittura = d.Scrittura;
                        dd.Tipo = d.Tipo;
                        tcmNew.AddCommand(dd.GetInsertCommand());
                    }
                }


                #region  Regola nome File

                // File-name rules are fully replaced: every stored rule of the category is deleted
                // and each incoming rule is inserted as given, with no code assigned here.
                RegolaNomeFile_Collection regNom = RegolaNomeFile.GetByCategoria(recordTestataProspettiva.Codice);
                if (regNom != null)
                {
                    foreach (RegolaNomeFile r in regNom)
                    {
                        tcmNew.AddCommand(r.GetDeleteCommand());
                    }
                }

                foreach (RegolaNomeFile r in lstRegolaNomeFile)
                {
                    tcmNew.AddCommand(r.GetInsertCommand());
                }

                #endregion

                #region salvataggio Visibilita
                // Visibility rows are inserted only when a category is created; on modification
                // visibility changes only through the deletions tied to removed fields.
                if (operazione == ClsStrutture.enumOperazione.Inserimento)
                {
                    if (lstUtenteVisibilita != null)
                    {
                        foreach (UtenteVisibilita u in lstUtenteVisibilita)
                        {

                            // Each incoming visibility row is tied to the new category before its
                            // insert command is built.
                            u.CodCategoria = recordTestataProspettiva.Codice;
                            tcmNew.AddCommand(u.GetInsertCommand());

                        }

                    }
                }
                #endregion

                #region Salvataggio associazioni campi Categoria/Documento

                // Field associations of the category are all deleted and then rebuilt from the
                // incoming list.
                AS_CampiCategorie_Collection associaCampiCategoria = AS_CampiCategorie.GetByCategoria(recordTestataProspettiva.Codice);

                if (associaCampiCategoria != null)
                {
                    foreach (AS_CampiCategorie ca in associaCampiCategoria)
                    {
                        tcmNew.AddCommand(ca.GetDeleteCommand());
                    }

                }

                // The category/document association, found by the category code, is deleted before
                // any new one is written.
                AS_Categorie associazioneCategoriaFromDB = AS_Categorie.GetByPk(recordTestataProspettiva.Codice);

                if (associazioneCategoriaFromDB != null)
                {
                    tcmNew.AddCommand(associazioneCategoriaFromDB.GetDeleteCommand());
                }



                if (associazioneCategorie != null)
                {
                    // A new association is written only when both the category and the document
                    // type are non-zero, so passing zeros just removes the existing one.
                    if (associazioneCategorie.CodCategoria != 0 && associazioneCategorie.CodTipoDocumento != 0)
                        tcmNew.AddCommand(associazioneCategorie.GetInsertCommand());
                }


                if (lstAssociazioneCampiCategoria != null)
                {
                    foreach (AS_CampiCategorie a in lstAssociazioneCampiCategoria)
                    {
                        tcmNew.AddCommand(a.GetInsertCommand());
                    }
                }
                #endregion

                #region Barcode_Mappatura

                // Barcode mappings of the category are fully replaced: body rows of each head
                // first, then the head, then any body rows still tied to the category.
                Barcode_MappaturaTesta_Collection barCodeMappatura = Barcode_MappaturaTesta.GetByCategoria(categoria);

                if (barCodeMappatura != null)
                {
                    foreach (Barcode_MappaturaTesta br in barCodeMappatura)
                    {
                        Barcode_MappaturaCorpo_Collection barCodeMappaturaCorpo = Barcode_MappaturaCorpo.GetByCategoriaTestata(br.Codice, br.CodCategoria);
                        if (barCodeMappaturaCorpo != null)
                        {
                            foreach (Barcode_MappaturaCorpo be in barCodeMappaturaCorpo)
                            {
                                tcmNew.AddCommand(be.GetDeleteCommand());
                            }
                        }
                        tcmNew.AddCommand(br.GetDeleteCommand());
                    }

                    Barcode_MappaturaCorpo_Collection barCodeMappaturaCat = Barcode_MappaturaCorpo.GetByCategoria(categoria);
                    if (barCodeMappaturaCat != null)
                    {
                        foreach (Barcode_MappaturaCorpo be in barCodeMappaturaCat)
                        {
                            tcmNew.AddCommand(be.GetDeleteCommand());
                        }
                    }

                }

                if (lstBarcodeMappatura != null)
                {

                    foreach (ClsBarcodeMappatura b in lstBarcodeMappatura)
                    {
                        // Incoming heads and their body rows are all tagged with the category code
                        // before insertion.
                        b.TestaDB.CodCategoria = categoria;
                        tcmNew.AddCommand(b.TestaDB.GetInsertCommand());

                        foreach (Barcode_MappaturaCorpo c in b.LstCorpoDB)
                        {
                            c.CodCategoria = categoria;
                            tcmNew.AddCommand(c.GetInsertCommand());
                        }
                    }
                }
                #endregion
                // Sends every queued command in order in one call; if it throws, the catch below
                // reports the message.
                TnetSql.ExecuteTransaction(tcmNew);



            }
            catch (Exception ex)
            {
                // Any exception, from a lookup, a command builder or the execution, turns into
                // false with the exception message in errore.
                esito = false;
                errore = ex.Message;
            }
            return esito;
        }

        /// <summary>
        /// Null numbers count as 0, so the result is never negative; for example numbers 2, null
        /// and 5 give 5.
        /// </summary>
        private static int MaxNumCampo(List<StrutturaProspettive> lstStrutturaProspettiva)
        {
            int maxNumCampo = 0;

            foreach (StrutturaProspettive str in lstStrutturaProspettiva)
            {
                if (maxNumCampo < Convert.ToInt32(str.NumCampo))
                {
                    maxNumCampo = Convert.ToInt32(str.NumCampo);
                }
            }
            return maxNumCampo;
        }

        /// <summary>
        /// Wraps the name in brackets and doubles any closing bracket inside it, so "a]b" becomes
        /// "[a]]b]" and null becomes "[]".
        /// </summary>
        private static string QuotaIdentificatore(string nome)
        {
            return "[" + (nome ?? string.Empty).Replace("]", "]]") + "]";
        }

        private static bool AggiornaCollegamentiGestionale()
        {
            return false;
        }

        private static bool DecodificaNuoviCampiInseriti()
        {
            return false;
        }

        /// <summary>
        /// Returns the first field whose NumCampo equals the given number, or null when none does;
        /// two null numbers count as equal.
        /// </summary>
        private static StrutturaProspettive RecuperaRecordStrutturaProspettiveByNumCampo(int? numCampo,
                                                          List<StrutturaProspettive> lstNewStrutturaProspettive)
        {
            foreach (StrutturaProspettive str in lstNewStrutturaProspettive)
                if (str.NumCampo == numCampo)
                    return str;

            return null;
        }



        #endregion

        /// <summary>
        /// Runs the multifile lookup on a base table and hands the rows back through table, which
        /// is null when the query throws.
        /// </summary>
        private static void GetValoriFromTabBaseMultifileAssociazione(int iTop, string strPrefisso, string strNomeTabella,
                                                                      List<ClsFiltroGenerico> filtri,
                                                                      string strFiltroAndOr, List<CampiTabella> lstCampiTabella, bool bTabGenerica,
                                                                      Int32 idCategoria,
                                                                      Int32 idDocumento, string CodiceDitta, string CampoSelectDistinct, Guid KeyDinanamica, string statoDocumento, bool bcount, bool bMULTIFILE_SELEZIONATI_SEMPRE_VISIBILI, out DataTable table)
        {
            string query = string.Empty;
            table = new DataTable();
            string campochiave = "";
            // The key column is the last primary-key column whose name is not codiceditta in any
            // letter case; it stays empty when no such column exists.
            foreach (CampiTabella c in lstCampiTabella)
            {
                if (c.ChiavePrimaria == "S" && c.Nome.ToLower() != "codiceditta")
                    campochiave = c.Nome;
            }

            // All filters, visibility flags and the chosen key column go into
            // GetSql_SelectWhereTabellaBaseMultifileAssociazione, which builds the query text.
            query = GetSql_SelectWhereTabellaBaseMultifileAssociazione(iTop, strPrefisso, strNomeTabella, filtri,
                                                 strFiltroAndOr, lstCampiTabella, campochiave, bTabGenerica,
                                                 idCategoria, idDocumento, CodiceDitta, CampoSelectDistinct, KeyDinanamica,
                                                 statoDocumento, bcount, bMULTIFILE_SELEZIONATI_SEMPRE_VISIBILI);
            try
            {
                DataTable dt = TnetSql.ExecuteReader(query);
                table = dt;
            }
            catch
            {
                // A failed query sets table to null, unlike the empty DataTable assigned at the
                // start, so callers can tell a failure from an empty result.
                table = null;
            }



        }

    }
}
