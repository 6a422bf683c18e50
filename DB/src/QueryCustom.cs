/*
 * Builds SQL for the application's BUS_, REGPROP/REGDIR, MENUPOP and lot tables. Some methods run
 * their query at once through TnetSql and return rows, a flag or a value. Others only build and
 * return a SqlCommand, which the caller runs. Text values go into the SQL text after
 * quote-doubling by ValoreSql, and table and column names after bracket-doubling by NomeSql or
 * ListaNomiSql. Integers go in as they are. The FAEP methods put several commands into a
 * TnetSqlCommandCollection and hand it to TnetSql.ExecuteTransaction in the order they were added.
 * The class holds no state between calls.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Linq;
using Utility;

namespace DB {
    /// <summary>
    /// 			<para>Classe statica contenente le query custom realtive applicazioni verticali.</para>
    /// 			<para>La classe è statica quindi per ogni singola applicazione deve essere modificata dal team di sviluppo.</para>
    /// 		</summary>
    public static class QueryCustom {
        
        /// <summary>
        /// Doubles each single quote so the value can sit inside a '...' SQL literal, e.g. O'Neil
        /// becomes O''Neil. Null stays null, and string concatenation then turns it into an empty
        /// literal.
        /// </summary>
        private static string ValoreSql(string valore) {
            if (valore == null) {
                return null;
            }
            return valore.Replace("'", "''");
        }
        
        /// <summary>
        /// Doubles each closing bracket so the name can sit inside [...] as an identifier, e.g. a]b
        /// becomes a]]b. The caller adds the outer brackets.
        /// </summary>
        private static string NomeSql(string nome) {
            if (nome == null) {
                return null;
            }
            return nome.Replace("]", "]]");
        }
        
        /// <summary>
        /// Turns a comma-separated list of column names into a bracketed list for a SELECT. Names
        /// already wrapped in brackets are unwrapped first so they are not wrapped twice.
        /// </summary>
        private static string ListaNomiSql(string nomi) {
            if (nomi == null) {
                return null;
            }
            // Trace for " Id,[Cod]]X] ,Nome": "Id" becomes [Id]. "[Cod]]X]" is unwrapped to
            // Cod]]X, undoubled to Cod]X, then re-escaped and wrapped as [Cod]]X]. "Nome" becomes
            // [Nome]. The result is [Id],[Cod]]X],[Nome].
            return string.Join(",", nomi.Split(',').Select(n => {
                string nome = n.Trim();
                // The length check keeps a lone "[" from being treated as a wrapped name. Such a
                // token is escaped as it stands.
                if (nome.Length > 1 && nome.StartsWith("[") && nome.EndsWith("]")) {
                    // Undoing the doubling here keeps NomeSql from doubling it a second time when
                    // the name is wrapped again.
                    nome = nome.Substring(1, nome.Length - 2).Replace("]]", "]");
                }
                return "[" + NomeSql(nome) + "]";
            }));
        }
        
        /// <summary>
        /// Reads the given key columns from the BUS_SalvataggioDoc row with the highest Id, so it
        /// returns one row or none.
        /// </summary>
        public static DataTable GetControllaEsistenzaBusSalvataggioDoc(string nomiCampiChiaveBus) {
            // IsNull(...,0) makes an empty table compare Id with 0, so the query returns no row
            // and the method returns null.
            DataTable retValue = TnetSql.ExecuteReader(("SELECT " + (ListaNomiSql(nomiCampiChiaveBus) + " FROM BUS_SalvataggioDoc WHERE Id=IsNull((SELECT MAX([Id])" +
                        " FROM BUS_SalvataggioDoc),0)")));
            // Callers get null, not an empty table, when nothing matches. They must check for null
            // before reading Rows.
            if ((retValue.Rows.Count > 0)) {
                return retValue;
            }
            return null;
        }
        
        /// <summary>
        /// Reads connection rows for a business company. The flag selects how codiceDitta is read.
        /// </summary>
        public static DataTable GetConnessioneAGestionale(bool bPerAssociazioneTabelleDiBase, string codiceDitta) {
            string txtsqlString = string.Empty;
            // When true, codiceDitta is matched against BUS_Ditte.DittaBed. The join then returns
            // the linked business company's connection rows, preceded by its DittaBusiness code.
            if (bPerAssociazioneTabelleDiBase) {
                txtsqlString = ("SELECT D.DittaBusiness,C.* FROM BUS_Ditte D JOIN BUS_Connessioni C ON D.AziendaBusine" +
                        ("ss = C.AziendaBusiness WHERE D.DittaBed=\'" + (ValoreSql(codiceDitta) + "\'")));
            }
            else {
                // When false, codiceDitta is taken directly as the AziendaBusiness key of
                // BUS_Connessioni.
                txtsqlString = ("SELECT * FROM BUS_Connessioni WHERE AziendaBusiness=\'" + (ValoreSql(codiceDitta) + "\'"));
            }
            DataTable retValue = TnetSql.ExecuteReader(txtsqlString);
            if ((retValue.Rows.Count > 0)) {
                return retValue;
            }
            return null;
        }
        
        /// <summary>
        /// Returns the business-side field names linked to the fields of one category, with each
        /// field's description, type and length from StrutturaProspettive. The rows are filtered by
        /// company, object, type progressive, category, series and register.
        /// </summary>
        public static DataTable GetAssociazioneCampiCategoria(string codAzienda, string codOggetto, int progressivoTipo, int codCategoria, string serie, string registro) {
            // The join pairs the link's CodCategoria and CodiceCampoBed with
            // StrutturaProspettive's CodScheda and numCampo. The integer arguments go into the
            // text unquoted.
            DataTable retValue = TnetSql.ExecuteReader(("SELECT A.NomeCampoBus, C.Descrizione, C.Tipo, C.Lunghezza FROM BUS_Link_CampiOg" +
                    ("getto_CampiCategoria A JOIN StrutturaProspettive C ON A.CodCategoria = C.CodScheda AND A.CodiceC" +
                        ("ampoBed = C.numCampo WHERE A.AziendaBusiness = \'" +
                            (ValoreSql(codAzienda) + "\' AND A.CodOggetto = \'" +
                                (ValoreSql(codOggetto) + ("\' AND A.ProgressivoTipo = " +
                                    (progressivoTipo + (" AND A.CodCategoria = " +
                                        (codCategoria + (" AND A.Serie = \'" +
                                            (ValoreSql(serie) + ("\' AND A.Registro = \'" +
                                                (ValoreSql(registro) + "\'"))))))))))))));
            if ((retValue.Rows.Count > 0)) {
                return retValue;
            }
            return null;
        }
        
        /// <summary>
        /// Returns the mandatory, visible fields of a category that have no link yet for the same
        /// company, object, type, category, series and register. These are the fields still left to
        /// map.
        /// </summary>
        public static DataTable GetCampiUnivociMappati(string codAzienda, string codOggetto, int progressivoTipo, int codCategoria, string serie, string registro) {
            // ORDER BY Univoco DESC puts the fields flagged as unique first. codCategoria is used
            // twice: once to choose the category's fields and once inside the subquery that
            // excludes fields already linked.
            DataTable retValue = TnetSql.ExecuteReader(("SELECT * FROM StrutturaProspettive WHERE CodScheda = " + (codCategoria + " AND Obbliga" +
                    ("torio = \'S\'  AND Visibile = \'S\' AND NumCampo NOT IN (SELECT CodiceCampoBed FROM BU" +
                        ("S_Link_CampiOggetto_CampiCategoria WHERE AziendaBusiness = \'" +
                            (ValoreSql(codAzienda) + ("\'  AND CodOggetto = \'" +
                                (ValoreSql(codOggetto) + ("\' AND ProgressivoTipo = " +
                                    (progressivoTipo + (" AND CodCategoria = " +
                                        (codCategoria + (" AND Serie = \'" +
                                            (ValoreSql(serie) + ("\' AND Registro = \'" +
                                                (ValoreSql(registro) + "\') ORDER BY Univoco DESC"))))))))))))))));
            if ((retValue.Rows.Count > 0)) {
                return retValue;
            }
            return null;
        }
        
        /// <summary>
        /// Checks whether a column exists in a table and reports its .NET type. Any failure of the
        /// query, such as an unknown table or column, counts as the column not existing.
        /// </summary>
        public static bool EsistenzaCampoInTabella(string nomeCampoGestionale, string tabellaGestionale, out System.Type tipoCampo) {
            try {
                // WHERE 1 = 0 returns no rows but still gives the result schema, so the column
                // type is known without reading any data.
                DataTable table = TnetSql.ExecuteReader(("SELECT [" 
                                + (NomeSql(nomeCampoGestionale) + ("] FROM [" 
                                + (NomeSql(tabellaGestionale) + "] WHERE 1 = 0")))));
                // The DataTable column type is the .NET type that the provider maps the SQL column
                // to, e.g. System.String for an nvarchar column.
                tipoCampo = table.Columns[0].DataType;
                return true;
            }
            catch (Exception ex) {
                // The out parameter must be assigned on every path, so it is set to null on
                // failure.
                tipoCampo = null;
                return false;
            }
        }
        
        /// <summary>
        /// Builds, but does not run, an INSERT ... SELECT that copies every
        /// BUS_LinkTabBaseTabGestionale row of the origin company to the destination company. The
        /// copied rows keep all their other columns.
        /// </summary>
        public static SqlCommand GetCommandLinkTabBaseTabGestionaleDuplica(string AziendaBusinessOrigine, string AziendaBusinessDestinazione) {
            // The destination key is supplied by the @AziendaBusinessDestinazione parameter in the
            // SELECT list. The other columns are copied from the source rows.
            string txtSql = "INSERT INTO BUS_LinkTabBaseTabGestionale" +
                " (AziendaBusiness, CodTabBase, DescrTabBase, TabellaGestionale, FiltroWhere, Campo" +
                "CodiceDittaGestionale, Attivo) SELECT @AziendaBusinessDestinazione, CodTabBase, D" +
                "escrTabBase, TabellaGestionale, FiltroWhere, CampoCodiceDittaGestionale, Attivo F" +
                "ROM BUS_LinkTabBaseTabGestionale WHERE AziendaBusiness=@AziendaBusinessOrigine";
            // The command has no connection. The caller must attach one or pass the command to
            // something that does, for example a TnetSqlCommandCollection.
            SqlCommand retValue = new SqlCommand();
            retValue.CommandText = txtSql;
            SqlParameter parameterOrigine = new SqlParameter("@AziendaBusinessOrigine", AziendaBusinessOrigine);
            retValue.Parameters.Add(parameterOrigine);
            SqlParameter parameterDestinazione = new SqlParameter("@AziendaBusinessDestinazione", AziendaBusinessDestinazione);
            retValue.Parameters.Add(parameterDestinazione);
            return retValue;
        }
        
        /// <summary>
        /// Same copy pattern as the method above, applied to the field-level links in
        /// BUS_LinkCampiTabBaseCampiGestionale. The two are meant to duplicate a company's table
        /// links and field links.
        /// </summary>
        public static SqlCommand GetCommandCampiTabBaseCampiGestionaleDuplica(string AziendaBusinessOrigine, string AziendaBusinessDestinazione) {
            string txtSql = "INSERT INTO BUS_LinkCampiTabBaseCampiGestionale" +
                " (AziendaBusiness, CodTabBase, CodCampoTabBase, DescrCampoTabBase, Campo" +
                "TabellaGestionale) SELECT @AziendaBusinessDestinazione, CodTabBase, CodCampoTabBase, DescrCampoTabBase, CampoTabellaGestionale FROM BUS_LinkCampiTabBaseCampiGestionale WHERE AziendaBusiness=@AziendaBusinessOrigine";
            SqlCommand retValue = new SqlCommand();
            retValue.CommandText = txtSql;
            SqlParameter parameterOrigine = new SqlParameter("@AziendaBusinessOrigine", AziendaBusinessOrigine);
            retValue.Parameters.Add(parameterOrigine);
            SqlParameter parameterDestinazione = new SqlParameter("@AziendaBusinessDestinazione", AziendaBusinessDestinazione);
            retValue.Parameters.Add(parameterDestinazione);
            return retValue;
        }

        /// <summary>
        /// Builds a query for the companies in Ditte that are either linked to no business company
        /// or linked to the given one. The result is the set that can be offered for association.
        /// </summary>
        public static SqlCommand GetCommandDitteAssociabili(string idAziendaBusiness)
        {
            SqlCommand retValue = new SqlCommand();
            // With the LEFT OUTER JOIN, a company with no BUS_Ditte row gets NULL in
            // AziendaBusiness. That is how unlinked companies are selected.
            retValue.CommandText = " SELECT     Ditte.Codice,Ditte.Descrizione " +
                                     " FROM    Ditte LEFT OUTER JOIN " +
                                    " BUS_Ditte ON Ditte.Codice = BUS_Ditte.DittaBed WHERE " +
                                    " (BUS_Ditte.AziendaBusiness IS NULL) OR " +
                                    " (.BUS_Ditte.AziendaBusiness = @AziendaBusiness) ";
            
           // The parameter is added but the command is not run here.
           SqlParameter parameterAzienda = new SqlParameter("@AziendaBusiness", idAziendaBusiness);
            retValue.Parameters.Add(parameterAzienda);
            return retValue;
        }

        /// <summary>
        /// The overload with no argument keeps only companies with no BUS_Ditte link at all.
        /// </summary>
        public static SqlCommand GetCommandDitteAssociabili()
        {
            SqlCommand retValue = new SqlCommand();
            retValue.CommandText = " SELECT     Ditte.Codice,Ditte.Descrizione " +
                                     " FROM    Ditte LEFT OUTER JOIN " +
                                    " BUS_Ditte ON Ditte.Codice = BUS_Ditte.DittaBed WHERE " +
                                    " (BUS_Ditte.AziendaBusiness IS NULL) ";

            return retValue;
        }

        #region"Gestione FAEP"
        /// <summary>
        /// Reads the TNET_BusinessFileAttivoAll option from REGPROP in database idDb. It returns
        /// false only when the value is N, in any case. A missing row or any other value gives
        /// true.
        /// </summary>
        public static bool BusIsIntegrato(string idDb, ref string err)
        {
            
                try
            {

                // The second argument chooses which database TnetSql reads from.
                DataTable t = TnetSql.ExecuteReader("SELECT rp_valprop FROM [REGPROP]  where" +
                                                      " [rp_liv1] = 'OPZIONI' and[rp_nomprop] = 'TNET_BusinessFileAttivoAll'",idDb);
                
                // A NULL value comes back as DBNull, and its ToString() is empty, so a NULL value
                // also counts as enabled.
                if (t.Rows !=null && t.Rows.Count>0 && t.Rows[0]["rp_valprop"] !=null && t.Rows[0]["rp_valprop"].ToString().ToUpper()=="N")
                {
                    
                        return false;
                }
               
                // No matching row also means enabled. BusIntegrazione creates the row with S.
                return true;
                
            }
            catch (Exception ex)
            {
                // On error only the message is kept, and false is returned. The caller cannot tell
                // an error from a disabled option except by checking err.
                err = ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Reads the GGMaxLettura option under the bnqqfaep/opzioni keys of REGPROP into
        /// valoreRegistro. It returns true even when no row is found.
        /// </summary>
        public static bool BusGetValoreGGMaxGiorniFAEP(string idDb, ref string valoreRegistro, ref string err)
        {
            try
            {

                DataTable t = TnetSql.ExecuteReader(" select rp_valprop from REGPROP " +
                                                    " where rp_liv1 = 'bnqqfaep' and rp_liv2 = 'opzioni' and rp_nomprop = 'GGMaxLettura '",idDb);
                
                // When no row matches, valoreRegistro keeps whatever value the caller passed in.
                // That is why it is a ref parameter and not an out parameter.
                if (t.Rows != null && t.Rows.Count > 0 && t.Rows[0]["rp_valprop"] != null)
                {
                    valoreRegistro = t.Rows[0]["rp_valprop"].ToString();
                }
                return true;
                
            }
            catch (Exception ex)
            {
                // Here the full exception text, with its stack trace, goes into err, not only the
                // message.
                err = ex.ToString();
                return false;
            }
        }
        /// <summary>
        /// Turns the TNET_BusinessFileAttivoAll option on or off. It first creates any missing
        /// registry rows, then sets the value to S or N.
        /// </summary>
        public static bool BusIntegrazione(bool bAttiva, string idDb, ref string err)
        {
            try
            {
                // The three commands are collected and handed to ExecuteTransaction together, in
                // the order added.
                TnetSqlCommandCollection com = new TnetSqlCommandCollection();

                SqlCommand comOpz = new SqlCommand();
                // Creates the OPZIONI directory row in REGDIR if it is missing. A second run
                // leaves the table unchanged.
                comOpz.CommandText = " IF NOT EXISTS(SELECT * FROM [REGDIR] where [rd_liv1] = 'OPZIONI')   " +
                                     " BEGIN       INSERT INTO[REGDIR]"+
                                     " ( [rd_liv1],[rd_liv2],[rd_liv3],[rd_diput],[rd_dipaz] ,[rd_diptdoc])  "+
                                     " VALUES('OPZIONI', '.',      '.',       'N',       'N','N')   END ";
                com.AddCommand(comOpz);

                SqlCommand comPropOpz = new SqlCommand();
                // Creates the property with the default S if it is missing. This must come before
                // the update, or on a new database the update would change zero rows.
                comPropOpz.CommandText = "  IF NOT EXISTS(SELECT * FROM [REGPROP]  where[rp_liv1] = 'OPZIONI' and[rp_nomprop] = 'TNET_BusinessFileAttivoAll')" +
                                        "   BEGIN       INSERT INTO[REGPROP](" +
                                        " [rp_liv1],[rp_liv2],[rp_liv3],[rp_idut],[rp_idaz],[rp_idtdoc],[rp_nomprop] ,[rp_valprop])" +
                                        "     VALUES( 'OPZIONI', '.',      '.',       '',       '',         ''      ,'TNET_BusinessFileAttivoAll' ,'S')   END";

                com.AddCommand(comPropOpz);


                // Only S or N can reach the update text, so building it by concatenation puts
                // nothing else into the SQL. Example: with bAttiva false on a new database, the
                // row is first inserted as S and then updated to N.
                string flAttiva = "S";
                if (!bAttiva)
                {
                    flAttiva = "N";
                }

                SqlCommand comUpdate = new SqlCommand();
                comUpdate.CommandText = "   update[REGPROP]" +
                                        "      set[rp_valprop]='"+flAttiva+"'" +
                                        "  where[rp_liv1]='OPZIONI' and[rp_nomprop]='TNET_BusinessFileAttivoAll'";
                com.AddCommand(comUpdate);

                // false is passed as the second argument, the one ExcuteByXML takes from
                // bSimulazione.
                TnetSql.ExecuteTransaction(com, false, idDb);

                return true;

            }
            catch (Exception ex)
            {
                err = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Creates or refreshes the electronic invoicing menu under the parent code idLivelloPadre.
        /// This is a level-1 submenu plus four level-2 items. Each item is inserted if its MnProgr
        /// is missing and updated otherwise, so the method can be run more than once.
        /// </summary>
        public static bool BusCreaMenuFE(string idLivelloPadre, string idDb, ref string err)
        {
            try
            {
                TnetSqlCommandCollection com = new TnetSqlCommandCollection();

                // Inserts the level-1 submenu, with MnLiv2 and MnLiv3 set to 00, only if the
                // parent has none yet.
                SqlCommand comSUbM = new SqlCommand();
                // MnProgr of the submenu is SUBM + parent code + 00, e.g. parent 12 gives
                // SUBM1200.
                comSUbM.CommandText = "IF NOT EXISTS(select * from[MENUPOP] where[MnLiv1] = @codLivelloPadre and[MnLiv2] = 0 and[MnLiv3] = 0)" +
                                     "     BEGIN   " +
                                     "         INSERT INTO[MENUPOP]([MnLivello]  ,[MnLiv1] ,       " +
                                     "[MnLiv2],[MnLiv3],[MnDescr],            MnProgr,[MnLungcodice],[MnLungdescr],[MnCodstringa],[MnSw],[MnChlocdit])" +
                                     "		    VALUES('1', @codLivelloPadre,'00',    '00',    'Fatturazione elettronica', @NomeSubMenu,      0    , " +
                                     "         0            ,         'S'      , 'Business',    'N')    " +
                                     " END ";

                // Each command gets its own SqlParameter objects. A SqlParameter can belong to
                // only one command's Parameters collection at a time.
                SqlParameter param1 = new SqlParameter("@codLivelloPadre", SqlDbType.NVarChar);
                param1.Value = idLivelloPadre;
                comSUbM.Parameters.Add(param1);

                SqlParameter param2 = new SqlParameter("@NomeSubMenu", SqlDbType.NVarChar);
                // A null idLivelloPadre throws here. The catch then returns false with the
                // exception text in err.
                param2.Value = "SUBM"+idLivelloPadre.ToString()+"00";
                comSUbM.Parameters.Add(param2);
                com.AddCommand(comSUbM);

                //update submenu

                SqlCommand updSUbM = new SqlCommand();
                // Makes an existing submenu with this description and code visible again by
                // setting MnCodstringa to S.
                updSUbM.CommandText = "IF  EXISTS(select * from[MENUPOP] where[MnLiv1] = @codLivelloPadre and  MnProgr=@NomeSubMenu and MnDescr='Fatturazione elettronica' and[MnLiv2] = 0 and[MnLiv3] = 0)" +
                                    "    BEGIN    " +
                                    " Update MENUPOP set   MnCodstringa='S' where  [MnLiv1] = @codLivelloPadre and  MnProgr=@NomeSubMenu and MnDescr='Fatturazione elettronica' and[MnLiv2] = 0 and[MnLiv3] = 0  " +
                                    "      END ";

                // New parameter objects again, for the same reason as above, with the same values.
                SqlParameter param3 = new SqlParameter("@codLivelloPadre", SqlDbType.NVarChar);
                param3.Value = idLivelloPadre;
                updSUbM.Parameters.Add(param3);

                SqlParameter param4 = new SqlParameter("@NomeSubMenu", SqlDbType.NVarChar);
                param4.Value = "SUBM" + idLivelloPadre.ToString() + "00";
                updSUbM.Parameters.Add(param4);
                com.AddCommand(updSUbM);

                //cerco max progressivo in livello annidato
                SqlCommand comPop = new SqlCommand();
                // If the BNQQCLIU item is missing, it is inserted at the next free level-2
                // position: MAX(MnLiv2) plus one, padded to two digits. With items 01 to 03
                // present it gets 04, and with none it gets 01. If it exists, only its description
                // and MnCodstringa are reset.
                comPop.CommandText = "IF NOT EXISTS (select * from  [MENUPOP] where [MnLiv1]=@codLivelloPadre and MnProgr='BNQQCLIU'   ) "+
                                   "      BEGIN  Declare @codLivello as nvarchar (2)  select @codLivello "+
                                   " =right(replicate('0', 2) + cast(isnull(Max(MnLiv2), '0')  +1 as varchar),2)   from[MENUPOP] "+
                                   " where [MnLiv1] = @codLivelloPadre  and[MnLivello] = 2  "+
                                   "      INSERT INTO[MENUPOP]([MnLivello]  ,[MnLiv1] ,       [MnLiv2],[MnLiv3],[MnDescr],            MnProgr," +
                                   "[MnLungcodice],[MnLungdescr],[MnCodstringa],[MnSw],[MnChlocdit])"+
		                           " VALUES('2', @codLivelloPadre,@codLivello,    '00',    'Clienti fatt.elettronica','BNQQCLIU',      0    , "+
                                   "      0            ,         'S'      , 'Business',    'N')  " +
                                   "   END " +
                                   "   ELSE " +
                                   "   BEGIN  " +
                                   "      update[MENUPOP]  set[MnDescr]='Clienti fatt.elettronica', MnCodstringa='S'" +
			                       "     where[MnLiv1]=@codLivelloPadre and MnProgr='BNQQCLIU'" +
			                       "END" ;  
                // Only @codLivelloPadre is needed here. The item's MnProgr is fixed in the text.
                SqlParameter param5 = new SqlParameter("@codLivelloPadre", SqlDbType.NVarChar);
                param5.Value = idLivelloPadre;
                comPop.Parameters.Add(param5);
                
                com.AddCommand(comPop);





                SqlCommand comPop1 = new SqlCommand();
                // Same insert-or-update pattern for the BNQQCOFE item. If the commands run in the
                // order added, its MAX sees the item inserted just before it, so new items get
                // consecutive positions.
                comPop1.CommandText = " IF NOT EXISTS(select* from  [MENUPOP] where[MnLiv1]= @codLivelloPadre and MnProgr = 'BNQQCOFE')" +
                                      "    BEGIN  Declare @codLivello as nvarchar (2)  select @codLivello "+
                                      " =right(replicate('0', 2) + cast(isnull(Max(MnLiv2), '0')  +1 as varchar),2)   from[MENUPOP] "+
                                      " where [MnLiv1] = @codLivelloPadre  and[MnLivello] = 2  "+
                                      "      INSERT INTO[MENUPOP]([MnLivello],[MnLiv1],       [MnLiv2],[MnLiv3],[MnDescr]," +
                                      " MnProgr,[MnLungcodice],[MnLungdescr],[MnCodstringa],[MnSw],[MnChlocdit])" +
                                      "        VALUES('2', @codLivelloPadre,@codLivello,    '00',    'Consolle fatture attive','BNQQCOFE'," +
                                      "      0    ,          0            ,         'S'      , 'Business', 'N')  end" +
                                      "  ELSE   " +
                                      "   BEGIN        " +
                                      "     update[MENUPOP]  set[MnDescr]='Consolle fatture attive' , MnCodstringa='S'" +
		                              "     where[MnLiv1]=@codLivelloPadre and MnProgr='BNQQCOFE'" +
		                              "END";
                
                SqlParameter param6 = new SqlParameter("@codLivelloPadre", SqlDbType.NVarChar);
                param6.Value = idLivelloPadre;
                comPop1.Parameters.Add(param6);
                
                com.AddCommand(comPop1);

                SqlCommand comPop2 = new SqlCommand();
                // Same pattern for the BNQQFAEP item.
                comPop2.CommandText = "        IF NOT EXISTS(select* from  [MENUPOP] where[MnLiv1]= @codLivelloPadre and MnProgr = 'BNQQFAEP')" +
                                    "            BEGIN  Declare @codLivello as nvarchar (2)  select @codLivello " +
                                    " =right(replicate('0', 2) + cast(isnull(Max(MnLiv2), '0')  +1 as varchar),2)   from[MENUPOP] " +
                                    " where [MnLiv1] = @codLivelloPadre  and[MnLivello] = 2  " +
                                    "      INSERT INTO[MENUPOP]([MnLivello],[MnLiv1],       [MnLiv2],[MnLiv3],[MnDescr]," +
                                    " MnProgr,[MnLungcodice],[MnLungdescr],[MnCodstringa],[MnSw],[MnChlocdit])" +
                                    "        VALUES('2', @codLivelloPadre,@codLivello,    '00',    'Consolle fatture passive','BNQQFAEP'," +
                                    "      0    ,          0            ,         'S'      , 'Business',    'N')  " +
                                    "   END" +
                                    "        ELSE" +
                                    "    BEGIN" +
                                    "        update[MENUPOP]  set[MnDescr]='Consolle fatture passive', MnCodstringa='S'" +
		                            "        where[MnLiv1]=@codLivelloPadre and MnProgr='BNQQFAEP'" +
		                            "END";

                SqlParameter param7 = new SqlParameter("@codLivelloPadre", SqlDbType.NVarChar);
                param7.Value = idLivelloPadre;
                comPop2.Parameters.Add(param7);


                com.AddCommand(comPop2);


                SqlCommand comPop3 = new SqlCommand();
                // Same pattern for the BNQQARCA item.
                comPop3.CommandText = "        IF NOT EXISTS(select* from  [MENUPOP] where[MnLiv1]= @codLivelloPadre and MnProgr = 'BNQQARCA')"+
                                    "            BEGIN  Declare @codLivello as nvarchar (2)  select @codLivello"+
                                    " =right(replicate('0', 2) + cast(isnull(Max(MnLiv2), '0')  +1 as varchar),2)   from[MENUPOP] "+
                                    " where [MnLiv1] = @codLivelloPadre  and[MnLivello] = 2  "+
                                    "      INSERT INTO[MENUPOP]([MnLivello],[MnLiv1],       [MnLiv2],[MnLiv3],[MnDescr]," +
                                    " MnProgr,[MnLungcodice],[MnLungdescr],[MnCodstringa],[MnSw],[MnChlocdit])"+
                                    "        VALUES('2', @codLivelloPadre,@codLivello,    '00',    'Anagrafica articoli carburanti','BNQQARCA'," +
                                    "      0    ,          0            ,         'S'      , 'Business',  'N')   end" +
                                    "        ELSE" +
                                    "   BEGIN" +
                                    "       update[MENUPOP]  set[MnDescr]='Anagrafica articoli carburanti', MnCodstringa='S'" +
		                            "        where[MnLiv1]=@codLivelloPadre and MnProgr='BNQQARCA'" +
		                            "END";

                SqlParameter param8 = new SqlParameter("@codLivelloPadre", SqlDbType.NVarChar);
                param8.Value = idLivelloPadre;
                comPop3.Parameters.Add(param8);


                com.AddCommand(comPop3);


                SqlCommand comPop4 = new SqlCommand();
                // Same pattern for the BNQQMAPT item, the last of the four level-2 entries.
                comPop4.CommandText = "        IF NOT EXISTS(select * from[MENUPOP] where[MnLiv1] = @codLivelloPadre and MnProgr = 'BNQQMAPT')"+
                                   "             BEGIN  Declare @codLivello as nvarchar (2)  select @codLivello"+
                                   " =right(replicate('0', 2) + cast(isnull(Max(MnLiv2), '0')  +1 as varchar),2)   from[MENUPOP] "+
                                   " where [MnLiv1] = @codLivelloPadre  and[MnLivello] = 2  "+
                                   "      INSERT INTO[MENUPOP]([MnLivello],[MnLiv1],       [MnLiv2],[MnLiv3],[MnDescr]," +
                                   " MnProgr,[MnLungcodice],[MnLungdescr],[MnCodstringa],[MnSw],[MnChlocdit])" +
                                   "        VALUES('2', @codLivelloPadre,@codLivello ,    '00',    'Codici fatt.elettronica','BNQQMAPT'," +
                                    "      0    ,          0            ,         'S'      , 'Business', 'N')" +
                                    "   END " +
                                    "   ELSE " +
                                    "   BEGIN" +
                                    "       update[MENUPOP]  set[MnDescr]='Codici fatt.elettronica', MnCodstringa='S'" +
		                            "        where[MnLiv1]=@codLivelloPadre and MnProgr='BNQQMAPT'" +
		                            "END ";

                SqlParameter param9= new SqlParameter("@codLivelloPadre", SqlDbType.NVarChar);
                param9.Value = idLivelloPadre;
                comPop4.Parameters.Add(param9);

                com.AddCommand(comPop4);

                // All the menu commands go to idDb in one ExecuteTransaction call, in the order
                // added: submenu insert, submenu update, then the four items.
                TnetSql.ExecuteTransaction(com, false, idDb);

                return true;

            }
            catch (Exception ex)
            {
                // Any exception, including one from ExecuteTransaction, gives false with the full
                // exception text in err.
                err = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Runs the SQL text of each queryXml item as its own command, with no parameters, in
        /// database idDb. bSimulazione is passed on to ExecuteTransaction.
        /// </summary>
        public static bool ExcuteByXML(List<queryXml> queries, bool bSimulazione, string idDb, ref string error)
        {
            try
            {
              
                TnetSqlCommandCollection cmdColl = new TnetSqlCommandCollection();

                // Commands keep the order of the list. An empty list passes an empty collection.
                foreach (queryXml q in queries)
                {
                    SqlCommand comOpz = new SqlCommand();
                    comOpz.CommandText = q.query;
                    cmdColl.AddCommand(comOpz);
                }
                // Errors are caught and only their message goes into error. That differs from the
                // overload below, which lets exceptions propagate.
                TnetSql.ExecuteTransaction(cmdColl, bSimulazione, idDb);
                return true;
            }
            catch (Exception ex)
            {
                // The method returns false here and never returns a partial result.
                error = ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Overload that also binds parameters for each query from parametriBusiness and then
        /// appends the commands in lstCmd. It takes no idDb and has no try/catch, so it returns
        /// true or throws.
        /// </summary>
        public static bool ExcuteByXML(List<queryXml> queries, TnetSqlCommandCollection lstCmd, bool bSimulazione, List<parametriDb> parametriBusiness)
    {
        TnetSqlCommandCollection cmdColl = new TnetSqlCommandCollection();

        foreach (queryXml q in queries)
        {
            SqlCommand comOpz = new SqlCommand();
            comOpz.CommandText = q.query;
            // Binds the placeholders listed by the query. Names with no match in parametriBusiness
            // are sent as DBNull.
            AddParameters(comOpz, q.parametri, parametriBusiness);
            cmdColl.AddCommand(comOpz);
        }

        // Extra commands come after all the XML queries, so they run after them.
        if (lstCmd != null)
            cmdColl.AddCommandColl(lstCmd);

        // The no-idDb overload of ExecuteTransaction is used here.
        TnetSql.ExecuteTransaction(cmdColl, bSimulazione);

        return true;
       
    }

        /// <summary>
        /// Returns a predicate for List.Find that matches a parametriDb by name, ignoring case and
        /// surrounding spaces.
        /// </summary>
        private static   Predicate<parametriDb> ByNome(string nome)
        {
            return delegate(parametriDb pDb)
            {
                // Both sides are lower-cased and trimmed, so " Codice" and "codice" match.
                return pDb.Nome.ToLower().Trim() == nome.ToLower().Trim();
            };
        }
    /// <summary>
    /// Adds one VarChar parameter to sqlcmd for each placeholder in parametriXml. Each takes its
    /// value from the business parameter with the same name.
    /// </summary>
    private static void AddParameters(SqlCommand sqlcmd, List<string> parametriXml, List<parametriDb> parametriBusiness)
    {
            // A query with no parameter list gets none added.
            if (parametriXml == null)
                return;


            for (int i = 0; i < parametriXml.Count; i++)
        {

            // Strips braces, equals signs and the word Value to get the bare name, e.g. "{Codice =
            // Value}" gives "Codice".
            string n = parametriXml[i].Replace("{", "");
            n = n.Replace("}", "");
            n = n.Replace("=", "");
            n = n.Replace("Value", "").Trim();

            // Starts as DBNull so that the parameter is still declared for the SQL text when no
            // business value is found.
            System.Data.SqlClient.SqlParameter p = new System.Data.SqlClient.SqlParameter("@"+n, System.DBNull.Value) ;
            p.SqlDbType = System.Data.SqlDbType.VarChar;
            // Find returns the first match, so with duplicate names the earlier entry wins.
            parametriDb pdb = parametriBusiness.Find(ByNome(n));
            if (pdb != null)
            {
                // Only the value is taken. The type stays VarChar whatever type the value has.
                p.Value = pdb.Valore;
            }
            sqlcmd.Parameters.Add(p);

        }
    }
        #endregion



        // *********************************************************************************
        // AnagAlbero
        // INIZIO BLOCCO
        // *********************************************************************************
        #region "AnagAlbero"

        /// <summary>
        /// Il record è presente in qualche lotto?
        /// Se presente la variabile CodLotto contiene il codice del lotto.
        /// </summary>
        /// <param name="idCategoria">ID categoria</param>
        /// <param name="idDocumento">ID documento</param>
        /// <param name="CodLotto">Codice del lotto associato.</param>
        /// <param name="CodDescrittivo">Codice descrittivo del lotto associato.</param>
        public static bool IsRecordAssociatoALotto(int idCategoria, int idDocumento, out int CodLotto, out string CodDescrittivo)
        {
            // The outputs are set before the try so that they hold 0 and an empty string on every
            // false return, including after an exception.
            CodLotto = 0;
            CodDescrittivo = string.Empty;

            try
            {
                // Looks up the lot that holds the record, found by category and field code,
                // through its rows in AS_Lotti_Corpo.
                DataTable dt = TnetSql.ExecuteReader("SELECT T.Codice, T.CodDescrittivo FROM AS_Lotti_Testata T JOIN AS_Lotti_Corpo C ON T.Codice=C.CodLotto " + "WHERE C.CodCategoria=" + idCategoria + " AND C.CodCampo=" + idDocumento);

                if (dt.Rows.Count > 0)
                {
                    // If the record is in more than one lot, only the first row returned is used.
                    CodLotto = Convert.ToInt32(dt.Rows[0].Field<int>("Codice"));
                    CodDescrittivo = dt.Rows[0].Field<string>("CodDescrittivo").ToString();
                    return true;
                }
                else
                    return false;
            }
            catch (Exception ex)
            {
                // Query and conversion errors are swallowed, so false can also mean the lookup
                // failed.
                return false;
            }
        }

        /// <summary>
        /// Same lookup, limited to the lot header's CodiceDitta. It returns only the lot code.
        /// </summary>
        public static bool IsRecordAssociatoALotto(string codDitta, int idCategoria, int idDocumento, out int CodLotto)
        {
            CodLotto = 0;

            try
            {
                // codDitta is escaped with ValoreSql. The two integers are concatenated directly.
                DataTable dt = TnetSql.ExecuteReader("SELECT T.Codice, T.CodDescrittivo FROM AS_Lotti_Testata T JOIN AS_Lotti_Corpo C ON T.Codice=C.CodLotto " + "WHERE C.CodCategoria=" + idCategoria + " AND C.CodCampo=" + idDocumento + "And  T.CodiceDitta  ='" + ValoreSql(codDitta) + "'");

                if (dt.Rows.Count > 0)
                {
                    CodLotto = Convert.ToInt32(dt.Rows[0].Field<int>("Codice"));
                    return true;
                }
                else
                    return false;
            }
            catch (Exception ex)
            {
                return false;
            }
        }

        /// <summary>
        /// Reads a lot's Stato and maps A, C and F to enumStatoLotto. Any other case leaves the
        /// default value and sets errore.
        /// </summary>
        public static ClsStrutture.enumStatoLotto GetStatoLotto(int CodLotto, out string errore)
        {
            // default(enumStatoLotto) is the value returned for unknown lots and after errors.
            // Callers must check errore to tell it from a real state.
            ClsStrutture.enumStatoLotto retValue = default(ClsStrutture.enumStatoLotto);

            try
            {
                errore = string.Empty;
                string _Stato = string.Empty;

                DataTable dt = TnetSql.ExecuteReader("SELECT Stato FROM AS_Lotti_Testata WHERE Codice=" + CodLotto);

                if (dt.Rows.Count > 0)
                {
                    _Stato = dt.Rows[0].Field<string>("Stato").ToString();
                }

                // No row leaves _Stato empty, which goes to default. So does any state other than
                // A, C or F.
                switch (_Stato)
                {
                    case "A":
                        retValue = ClsStrutture.enumStatoLotto.A;
                        return retValue;

                    case "C":
                        retValue = ClsStrutture.enumStatoLotto.C;
                        return retValue;

                    case "F":
                        retValue = ClsStrutture.enumStatoLotto.F;
                        return retValue;

                    // Lot missing or state not recognised: the default value, with the message
                    // "Lotto non trovato.".
                    default:
                        errore = "Lotto non trovato.";
                        return retValue;
                }
            }
            catch (Exception ex)
            {
                // Execution falls through to return retValue, which still holds the default.
                errore = ex.ToString();
            }
            return retValue;
        }

        /// <summary>
        /// Restituisce true, ed il lotto è in apertura se il lotto è stato riaperto
        /// a causa di una respinta da parte di SOLRILIN
        /// </summary>
        public static bool IsLottoRiapertoDaRespintaSolrilin(int CodLotto)
        {
            // COUNT(*) always returns exactly one row, so Rows[0] exists. The method returns true
            // when at least one lot with this code is open (A) and flagged RespintoDaSolrilin.
            DataTable dt = TnetSql.ExecuteReader("SELECT COUNT(*) FROM AS_Lotti_Testata WHERE Codice=" + CodLotto + " AND Stato='A' AND RespintoDaSolrilin='S'");
            // There is no try here, so database errors reach the caller.
            if (Convert.ToInt32(dt.Rows[0][0]) > 0 && Convert.ToInt32(dt.Rows[0].Field<int>(0)) > 0)
            {
                return true;
            }
            else
                return false;
        }

        /// <summary>
        /// Restituisce true, ed il record è in apertura se il lotto è stato riaperto
        /// a causa di una respinta da parte di SOLRILIN
        /// </summary>
        public static bool IsRecordLottoRiapertoDaRespintaSolrilin(int CodLotto, int idCategoria, int idDocumento)
        {
            // Same COUNT check at row level: true when the record's row in that lot is flagged
            // RespintoDaSolrilin.
            DataTable dt = TnetSql.ExecuteReader("SELECT COUNT(*) FROM AS_Lotti_Corpo WHERE CodLotto=" + CodLotto + " AND CodCategoria=" + idCategoria + " AND CodCampo=" + idDocumento + " AND RespintoDaSolrilin='S'");
            if (Convert.ToInt32(dt.Rows[0][0]) > 0 && Convert.ToInt32(dt.Rows[0].Field<int>(0)) > 0)
            {
                return true;
            }
            else
                return false;
        }

        /// <summary>
        /// Toglie il record dal lotto di appartenenza.
        /// </summary>
        /// <param name="idCategoria">ID categoria.</param>
        /// <param name="idDocumento">ID documento.</param>
        /// <param name="codLottoAssociato">Codice dell'eventuale lotto associato.</param>
        /// <param name="isUtenteAmministratore">Indica se l'utenete è amministratore.</param>
        /// <param name="login">Login dell'utente.</param>
        /// <param name="codiceDitta">Codice ditta.</param>
        /// <param name="cmd">Command di cancellazione.</param>
        /// <param name="errore">Eventuale descrizione degli errori.</param>
        /// <returns>true se il command di cancellazione è stato creato, false altrimenti.</returns>
        public static bool TogliRecordDaLotto(int idCategoria, int idDocumento, int codLottoAssociato, bool isUtenteAmministratore, string login, string codiceDitta, out SqlCommand cmd, out string errore)
        {
            // Builds, without running, the DELETE that takes the record out of its lot.
            try
            {
                errore = string.Empty;

                // The DELETE filters only by category and field. It therefore removes the record's
                // rows from any lot that holds it, whatever codLottoAssociato says.
                SqlCommand _Cmd = new SqlCommand("DELETE FROM AS_Lotti_Corpo" + " WHERE CodCategoria=" + idCategoria + " AND CodCampo=" + idDocumento);

                // The caller decides when to run the command, for example inside its own
                // transaction. It has no connection yet.
                cmd = _Cmd;

                return true;
            }
            catch (Exception ex)
            {
                errore = ex.ToString();
                cmd = null;
                return false;
            }
        }

        /// <summary>
        /// Il record è presente in qualche sindicipacchetto?
        /// </summary>
        /// <param name="ditta">Ditta collegata</param>
        /// <param name="idCategoria">ID categoria</param>
        /// <param name="idDocumento">ID documento</param>
        public static bool IsRecordAssociatoASindiciPacchetti(string ditta, int idCategoria, int idDocumento)
        {
            // Returns true when at least one AS_IndiciPacchetti row refers to this category, field
            // and company.
            try
            {
                // Only the company code is quoted and escaped. The two integers go in as numbers.
                DataTable dt = TnetSql.ExecuteReader("SELECT T1.[Id_Indice] FROM [dbo].[AS_IndiciPacchetti] T1 " + "WHERE T1.[CodiceCategoria] = " + idCategoria + " AND T1.[IdCampo] = " + idDocumento + " AND T1.[CodiceDitta] = '" + ValoreSql(ditta) + "'");

                if (dt.Rows.Count > 0)
                    return true;
                else
                    return false;
            }
            catch (Exception ex)
            {
                // Errors give false, which looks the same as no association.
                return false;
            }
        }

        /// <summary>
        /// Asks a database routine for the active e-invoice file name for a company and console. It
        /// returns an empty string when the routine gives NULL.
        /// </summary>
        public static string GetNomeFileFEAttiveProvider(string CodiceDitta, int idConsolle)
        {
           
            using (SqlCommand sqlCommand = new SqlCommand("VELTADEX_FN_GetNomeFileFEAttiveProvider"))
            {
                // Called as a stored procedure. The result comes back in the ReturnValue
                // parameter, not in a result set.
                sqlCommand.CommandType = CommandType.StoredProcedure;

                SqlParameter paramCodiceDitta = new SqlParameter("@CodiceDitta", SqlDbType.NVarChar);
                paramCodiceDitta.Value = CodiceDitta;
                paramCodiceDitta.Direction = ParameterDirection.Input;

                sqlCommand.Parameters.Add(paramCodiceDitta);

                SqlParameter paramidConsolle = new SqlParameter("@idConsolle", SqlDbType.Int);
                paramidConsolle.Value = idConsolle;
                paramidConsolle.Direction = ParameterDirection.Input;

                sqlCommand.Parameters.Add(paramidConsolle);

                // Declared as NVarChar with ReturnValue direction. After execution, its Value
                // holds the routine's result.
                SqlParameter paramResultVar = new SqlParameter("@ResultVar", SqlDbType.NVarChar);
                paramResultVar.Direction = ParameterDirection.ReturnValue;


                sqlCommand.Parameters.Add(paramResultVar);

                // The command has no connection of its own. TnetSql.ExecuteNonQuery receives it,
                // and the result is read from the parameter after this call.
                TnetSql.ExecuteNonQuery(sqlCommand);

                // A NULL result arrives as DBNull.Value and is turned into the empty string below.
                if (paramResultVar.Value != System.DBNull.Value)
                {
                    return paramResultVar.Value.ToString();
                }


            }


            // Reached only when the result was NULL. Exceptions are not caught and reach the
            // caller.
            return "";
        }

        /// <summary>
        /// Il record è presente in qualche ricevuta?
        /// </summary>
        /// <param name="ditta">Ditta collegata</param>
        /// <param name="idCategoria">ID categoria</param>
        /// <param name="idDocumento">ID documento</param>
        public static bool IsRecordAssociatoASricevutePacchetti(string ditta, int idCategoria, int idDocumento)
        {
            // Same check as for the index packages, on AS_RicevutePacchetti: true when any receipt
            // row refers to this category, field and company.
            try
            {
                // The company code is escaped with ValoreSql. The category and field numbers are
                // concatenated directly.
                DataTable dt = TnetSql.ExecuteReader("SELECT T1.[Id_Ricevuta] FROM [dbo].[AS_RicevutePacchetti] T1 " + "WHERE T1.[CodiceCategoria] = " + idCategoria + " AND T1.[IdCampo] = " + idDocumento + " AND T1.[CodiceDitta] = '" + ValoreSql(ditta) + "'");

                if (dt.Rows.Count > 0)
                    return true;
                else
                    return false;
            }
            catch (Exception ex)
            {
                // A failed query returns false, the same as when no receipt is found.
                return false;
            }
        }

        #endregion
        // *********************************************************************************
        // AnagAlbero
        // FINE BLOCCO
        // *********************************************************************************
    }
}
