/*
 * Links a stored document, given by category and record key, to objects of the business software
 * by writing rows into BUS_SalvataggioDoc. SalvaDocumento checks the ClsInfoSalvataggio list, asks
 * InsertAssociaChiaviOggettoSDK for a parameterized SqlCommand, and runs it through a TnetSql
 * transaction. The SQL text comes from AssociaChiaviOggettoSDK, which picks the principal element
 * with TrovaElementoPrincipale. It turns each element's field/value pairs into column lists and
 * placeholders through ComponiStringheDaChiaviBus and EseguiComponiStringheDaChiaviBus. The
 * placeholders' values collect in the instance list parametriValori, which AssociaChiaviOggettoSDK
 * clears first and InsertAssociaChiaviOggettoSDK attaches afterwards, so these steps must run in
 * that order on one instance.
 */
using System;
using System.Collections.Generic;
using Utility;
namespace GestoreFramework
{
	public class ClsDocumentoDaIntegrare: Cls_Base  
	{
		#region Private Member
		private const string NomeClasse = "ClsDocumentoDaIntegrare";
		/// <summary>
		/// Static and shared. Only the static GetDocumentoById uses it, both as the sender of the
		/// returned document and for error reports, and it is null until a caller assigns it.
		/// </summary>
		public static object senderStatico;

		private Boolean isFirmato;
		private Boolean gestisciRevisioni;

		private Nullable<int> idCategoria;
		private Nullable<int> idDocumento;
		private System.IO.Stream streamFile;
		private string pathCompletoFile;
		/// <summary>
		/// Starts as an empty string, whereas pathCompletoFile starts as null.
		/// </summary>
		private string pathCompletoFileDowload = String.Empty;
		
		private List<ValoriCorpoDocumento> _valoriCorpo;

		private Utility.ClsStrutture.enumPermessi permessoDoc;

		// valori dei campi del gestionale, passati come parametri al comando di associazione
		private List<System.Data.SqlClient.SqlParameter> parametriValori = new List<System.Data.SqlClient.SqlParameter>();

		#endregion


		#region Constructor & Destructor


		/// <summary>
		/// The only constructor. It requires the sender that every instance method passes to
		/// GeneraErrore.
		/// </summary>
		public ClsDocumentoDaIntegrare(object senderPerGestore) : base(senderPerGestore)
		{
			this.senderPerGestore = senderPerGestore;
		}




		#endregion

		#region Public Property
		public bool IsFirmato
		{
			get
			{
				return isFirmato;
			}
			set
			{
				isFirmato = value;
			}
		}

		public bool GestisciRevisioni
		{
			get
			{
				return this.gestisciRevisioni;
			}
			set
			{
				this.gestisciRevisioni = value;
			}
		}


		public Nullable<int> IdCategoria
		{
			get
			{
				return this.idCategoria;
			}
			set
			{
				this.idCategoria = value;
			}
		}
		public Nullable<int> IdDocumento
		{
			get
			{
				return this.idDocumento;
			}
			set
			{
				this.idDocumento = value;
			}
		}


		public System.IO.Stream StreamFile
		{
			get
			{
				return this.streamFile;
			}
			set
			{
				this.streamFile = value;
			}
		}

		public string PathCompletoFile
		{
			get
			{
				return this.pathCompletoFile;
			}
			set
			{
				this.pathCompletoFile = value;
			}
		}

		public string PathCompletoFileDowload
		{
			get
			{
				return this.pathCompletoFileDowload;
			}
			set
			{
				this.pathCompletoFileDowload = value;
			}
		}


		public List<ValoriCorpoDocumento> ValoriCorpo
		{
			get
			{
				return this._valoriCorpo;
			}
			set
			{
				this._valoriCorpo = value;
			}
		}

		public Utility.ClsStrutture.enumPermessi PermessoDoc
		{
			get
			{
				return this.permessoDoc;
			}
			set
			{
				this.permessoDoc = value;
			}
		}

        /// <summary>
        /// Kept as a property only: SalvaDocumento takes its list as a parameter of the same name
        /// and does not read this one.
        /// </summary>
        private List<Utility.ClsInfoSalvataggio> lstInfoSalvataggio;
        public List<Utility.ClsInfoSalvataggio> ListaInfoSalvataggio
        {
            get
            {
                return lstInfoSalvataggio;
            }
            set
            {
                lstInfoSalvataggio=value;
            }
        }

		private bool isFileModificato;
		public bool IsFileModificato
		{
			get
			{
				return this.isFileModificato;
			}
			set
			{
				this.isFileModificato = value;
			}
		}


		#endregion



        //La routine restituisce il documento passando come parametro la categoria ed il documento.
		public static ClsDocumento GetDocumentoById(int codCategoria, int codDocumento)
		{
			// The returned ClsDocumento carries only the two ids, a null StreamFile and
			// senderStatico as its sender; null is returned only if building it throws.
			string metodo = "GetDocumentoById";
			string nomeProcedura = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, metodo);

			try
			{
				string complPath = string.Empty;
				string nomeFile = string.Empty;
				System.IO.Stream stream = null;
                ClsCategoria cat = new ClsCategoria(senderStatico);                
				return new ClsDocumento(senderStatico) { IdDocumento = codDocumento, IdCategoria = codCategoria,StreamFile=stream};
			}
			catch (Exception ex)
			{
				GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, nomeProcedura, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Critico);
				return null;
			}
		}

        /// <summary>
        /// Associa il documento ad un oggetto del gestionale indicato dai campi in lstInfoSalvataggio
        /// </summary>
        /// <param name="lstInfoSalvataggio">Coppie di NomeCampo - Valore del campo del gestionale</param>
        /// <param name="bDaArchiviazioneAutomatica">Questo campo serve in caso di archiviazione da modello o dal dispositivo di scansione, 
        /// passare false se l'archiviazione è manuale</param>
        /// <param name="bDaAssociazioneDifferita">Questo parametro serve per le archiviazioni da dispositivo di scansione eseguite senza
        /// l'utilizzo di un modello. Se si sta effettuando un'archiviazione con un modello utilizzare false</param>
        /// <param name="bDaArchiviazioneTramiteBarcode">Questo parametro serve per le archiviazioni da dispositivo di scansione eseguite
        /// tramite il barcode</param>
        /// <returns>True se il salvataggio è avvenuto correttamente, false in caso di errore</returns>
        public bool SalvaDocumento(List<Utility.ClsInfoSalvataggio> lstInfoSalvataggio, bool bDaArchiviazioneAutomatica, bool bDaAssociazioneDifferita, bool bDaArchiviazioneTramiteBarcode)
		{
            // This instance's IdCategoria and IdDocumento supply the category and record key for
            // every inserted row, so they must be set before the call.
            string metodo = "SalvaDocumento";
            string nomeProcedura = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, metodo);

			try
			{
                TnetSqlCommandCollection tsqlc = new TnetSqlCommandCollection();
                // When the list is null or empty, no command is added, yet the empty collection is
                // still executed and true is returned; only an exception gives false.
                if (ControlliPreliminariFunzioniSDK(lstInfoSalvataggio))
                {
                    System.Data.SqlClient.SqlCommand cmd = InsertAssociaChiaviOggettoSDK(this.IdCategoria, this.IdDocumento, lstInfoSalvataggio,
                                                                                            bDaArchiviazioneAutomatica, bDaAssociazioneDifferita, bDaArchiviazioneTramiteBarcode);
                    // InsertAssociaChiaviOggettoSDK returns null when composition fails, and that
                    // null is passed to AddCommand unchanged.
                    tsqlc.AddCommand(cmd);
                }
                // Every INSERT statement for the list is inside the single command executed here.
                TnetSql.ExecuteTransaction(tsqlc);

                return true;
			}
			catch (Exception ex)
			{
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, nomeProcedura, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Critico);
				return false;
			}
		}



        /// <summary>
        /// Invoca la funzione AssociaChiaviOggettoSDK che compone la stringa sql dell'associazione
        /// e restituisce la sqlcommand da eseguire tramite una tsqlcommandscollection
        /// </summary>
        /// <param name="codCategoria">categoria in cui effettuare l'associazione</param>
        /// <param name="chiaveRecord">chiave del record nella categoria specificata da associare all'oggetto del programma</param>
        /// <param name="datiDaBusiness">array dei campi da associare all'oggetto gestionale e dei corrispondenti valori</param>
        /// <param name="bDaArchiviazioneAutomatica">link diretto dal branch di archiviazione automatica</param>
        /// <param name="bDaAssociazioneDifferita">link in un secondo momento non contestuale con l'archiviazione del documento</param>
        /// <param name="bDaArchiviazioneTramiteBarcode">Questo parametro serve per le archiviazioni da dispositivo di scansione eseguite
        /// tramite il barcode</param>
        /// <returns>La sqlcommand per l'esecuzione dell'associazione</returns>
        public System.Data.SqlClient.SqlCommand InsertAssociaChiaviOggettoSDK(int? codCategoria, int? chiaveRecord, List<Utility.ClsInfoSalvataggio> datiDaBusiness,
                                                                                bool bDaArchiviazioneAutomatica, bool bDaAssociazioneDifferita, bool bDaArchiviazioneTramiteBarcode)
        {
            // The text for all rows is built first; only then are the parameters copied from
            // parametriValori into the command, because composition fills that list as it goes.
            string metodo = "AssociaChiaviOggettoSDK";
            string nomeProcedura = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, metodo);
            try
            {
                System.Data.SqlClient.SqlCommand cmd;
                string stringACmd = string.Empty;
                if (AssociaChiaviOggettoSDK(codCategoria, chiaveRecord, datiDaBusiness, bDaArchiviazioneAutomatica, bDaAssociazioneDifferita, 
                                            bDaArchiviazioneTramiteBarcode, out stringACmd))
                {
                    cmd = new System.Data.SqlClient.SqlCommand(stringACmd);
                    // The parameters @v0, @v1 and so on are shared across the batch: every row
                    // refers to the principal element's placeholders, and each other element adds
                    // its own after them.
                    cmd.Parameters.AddRange(parametriValori.ToArray());

                    return cmd;
                }
                else
                {
                    return null;
                }
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, nomeProcedura, "Si è verificata la seguente eccezione nella creazione del sql command di inserimento del bus_salvataggiodoc:" + ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Critico);
                return null;
            }
        }
        public bool AssociaChiaviOggettoSDK(int? codCategoria, int? chiaveRecord, List<Utility.ClsInfoSalvataggio> datiDaBusiness,
                                            bool bDaArchiviazioneAutomatica, bool bDaAssociazioneDifferita, bool bDaArchiviazioneTramiteBarcode, out string sql)
        {
            string metodo = "AssociaChiaviOggettoSDK";
            string nomeProcedura = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, metodo);
            sql = string.Empty;

            try
            {
                string stringaaCmd = string.Empty;
                // Cleared here so placeholder numbering restarts at @v0 for each association; any
                // parameters composed before this call are dropped.
                parametriValori.Clear();
                string stringaDaValoriPrincipali, stringaNomiCampiPrincipali;
                string stringaDettaglioNomiCampi, stringaDettaglioDaValori;
                string stringaDettaglioNomiCampiFinale, stringaDettaglioDaValoriFinale;
                string stringaDaBarCode, stringaDaAssocDiff, stringaDaArchAutomatica;

                ClsInfoSalvataggio elementoPrincipale = new ClsInfoSalvataggio();

                // Without a principal element nothing is composed and false is returned. The
                // principal's columns go into every row, including codditt and AziendaBusiness,
                // because the last argument is true.
                if (TrovaElementoPrincipale(datiDaBusiness, out elementoPrincipale))
                {
                    //stringa di nomi campi e di valori dell'elemento principale
                    if (ComponiStringheDaChiaviBus(out stringaNomiCampiPrincipali, out stringaDaValoriPrincipali,
                                                    elementoPrincipale, ClsStrutture.enumTipoStringaDaValori.Insert, false, string.Empty, true))
                    {
                        foreach (ClsInfoSalvataggio item in datiDaBusiness)
                        {
                            stringaDettaglioNomiCampi = string.Empty;
                            stringaDettaglioDaValori = string.Empty;
                            string id=String.Empty;
                            int iProgressivoID = 0;
                            // Each element asks for its own Id here; a failure returns false and
                            // abandons the whole batch.
                            if (!global::DB.Progressivi.TrovaProgressivo(Utility.ClsStrutture.enumTipologiaProgressivo.GestoreBF_BUS_SalvataggioDoc, null,
                                out iProgressivoID, out id))
                            {
                                return false;
                            }

                            // Principal elements skip this step and keep empty detail strings, so
                            // any element flagged principal, including a second one, yields a row
                            // with the principal columns only. Detail elements leave out codditt
                            // and AziendaBusiness, which the principal already supplies.
                            if (!item.bPrincipale)
                            {
                                if (!ComponiStringheDaChiaviBus(out stringaDettaglioNomiCampi, out stringaDettaglioDaValori, item,
                                   ClsStrutture.enumTipoStringaDaValori.Insert, false, string.Empty, false))
                                {
                                    return false;
                                }
                            }
                            // DaArchiviazioneAutomatica is S only for automatic archiving not done
                            // by barcode. Automatic plus barcode gives N here and S in
                            // DaArchiviazioneConBarcode.
                            if (bDaArchiviazioneAutomatica && !bDaArchiviazioneTramiteBarcode)
                            {
                                stringaDaArchAutomatica = "S";
                            }
                            else
                            {
                                stringaDaArchAutomatica = "N";
                            }
                            if (bDaAssociazioneDifferita)
                            {
                                stringaDaAssocDiff = "S";
                            }
                            else
                            {
                                stringaDaAssocDiff = "N";
                            }
                            if (bDaArchiviazioneTramiteBarcode)
                            {
                                stringaDaBarCode = "S";
                            }
                            else
                            {
                                stringaDaBarCode = "N";
                            }

                            // A principal-only row uses the principal strings alone. Otherwise the
                            // detail columns and values are appended after a comma, keeping names
                            // and values in the same order.
                            if (stringaDettaglioNomiCampi.Equals(string.Empty))
                            {
                                stringaDettaglioNomiCampiFinale = stringaNomiCampiPrincipali;
                                stringaDettaglioDaValoriFinale = stringaDaValoriPrincipali;
                            }
                            else
                            {
                                stringaDettaglioNomiCampiFinale = stringaNomiCampiPrincipali + "," + stringaDettaglioNomiCampi;
                                stringaDettaglioDaValoriFinale = stringaDaValoriPrincipali + "," + stringaDettaglioDaValori;
                            }

                            // Id, category and record key are concatenated as numbers, while the
                            // business values go in only as @v placeholders. The SELECT without
                            // FROM yields the single row to insert.
                            stringaaCmd = "INSERT INTO BUS_SalvataggioDoc " +
                                        "([Id],CodiceCategoria,ChiaveRecordCategoria,DaArchiviazioneAutomatica,DaAssociazioneDifferita,DaArchiviazioneConBarcode," + stringaDettaglioNomiCampiFinale+")" +
                                        " SELECT " + iProgressivoID + "," +
                                        codCategoria + "," + chiaveRecord + ",'" + stringaDaArchAutomatica+"','"+stringaDaAssocDiff+"','"+stringaDaBarCode+"'," +stringaDettaglioDaValoriFinale;
                            // Statements accumulate in sql across iterations.
                            // InsertAssociaChiaviOggettoSDK uses the text only when true is
                            // returned, so partial text left by an early false is not run.
                            sql = sql + stringaaCmd + ";";    
                        }
                        return true;
                    }
                }
                             
                return false;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, nomeProcedura, "Si è verificata la seguente eccezione nella routine di associazione record oggetto a record categoria:" + ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Critico);
                return false;
            }
        }



        /// <summary>
        /// A null list returns false without a message, while an empty list reports a critical
        /// error first; these are the only two failing cases.
        /// </summary>
        public bool ControlliPreliminariFunzioniSDK(List<Utility.ClsInfoSalvataggio> arraySalvataggio)
        {
            string metodo = "ControlliPreliminariFunzioniSDK";
            string nomeProcedura = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, metodo);
            try
            {
                if (arraySalvataggio == null)
                {
                    return false;
                }
                if (arraySalvataggio.Count < 1)
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, nomeProcedura, "La dimensione dell'array dei campi di salvataggio e dell'array dei corrispondenti valori deve essere maggiore di zero!", Utility.ClsStrutture.enumTipoErrore.Critico);                
                    return false;
                }
                return true;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, nomeProcedura, "Si è verificata la seguente eccezione nella routine di Controlli Preliminari SDK: " + ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Critico);
                return false;
            }
            
        }







        /// <summary>
        /// La funzione compone le stringhe dei campi in cui sarà inserito il nostro riferimento e le
        /// stringhe dei parametri dei valori dei campi associati al riferimento a cui sarà collegato (fuori BF)
        /// la routine restituisce la plausibilità del composizione delle string, nel caso negativo
        /// le stringhe saranno vuote
        /// </summary>
        public bool ComponiStringheDaChiaviBus(out string nomiCampiChiaveBus, out string stringaDaValori, ClsInfoSalvataggio elementoDiLavoro,
                                                ClsStrutture.enumTipoStringaDaValori tipo, bool usaPrefissoTabella, string prefissoTabella, bool bConsideraCodiceDittaEAzienda)
        {
            string metodo = "ComponiStringheDaChiaviBus";
            string nomeProcedura = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, metodo);

            nomiCampiChiaveBus = string.Empty;
            stringaDaValori = string.Empty;

            try
            {
                // Always passes bPerGestionale as true, so when bConsideraCodiceDittaEAzienda is
                // false both codditt and AziendaBusiness are left out of the names and the values.
                if (EseguiComponiStringheDaChiaviBus(out nomiCampiChiaveBus, out stringaDaValori, elementoDiLavoro, tipo, usaPrefissoTabella,
                                                        prefissoTabella, bConsideraCodiceDittaEAzienda,true))
                {
                    return true;
                }
                return false;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, nomeProcedura, "Si è verificata la seguente eccezione nella routine di lancio funzione composizione stringa sql per gestionale da valori chiave gestionale:" + ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Critico);
                return false;
            }
        }
        /// <summary>
        /// Builds a comma-separated column list from elementoDiLavoro.ListCampiValore and checks it
        /// with QueryCustom.GetControllaEsistenzaBusSalvataggioDoc. It then builds the matching
        /// value string in the format chosen by tipo, adding one SqlParameter per value to
        /// parametriValori. Both loops apply the same key filter so that names and values stay in
        /// step; changing one filter without the other misaligns the INSERT.
        /// </summary>
        public bool EseguiComponiStringheDaChiaviBus(out string nomiCampiChiaveBus, out string stringaDaValori, ClsInfoSalvataggio elementoDiLavoro,
                                                ClsStrutture.enumTipoStringaDaValori tipo, bool usaPrefissoTabella, string prefissoTabella, bool bConsideraCodiceDittaEAzienda, bool bPerGestionale)
        {
            string metodo = "EseguiComponiStringheDaChiaviBus";
            string nomeProcedura = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, metodo);

            nomiCampiChiaveBus = "";
            stringaDaValori = "";

            try
            {
                string sValore = string.Empty;
                bool bConNULL;
                // UpdateConNull writes literals instead of parameters, so no parameters are added
                // for it.
                if (tipo == Utility.ClsStrutture.enumTipoStringaDaValori.UpdateConNull)
                {
                    bConNULL = true;
                }
                else
                {
                    bConNULL = false;
                }
                foreach (KeyValuePair<string, string> item in elementoDiLavoro.ListCampiValore)
                {
                    // By operator precedence the test keeps every key when
                    // bConsideraCodiceDittaEAzienda is true. Otherwise it keeps keys other than
                    // codditt and AziendaBusiness, plus AziendaBusiness when bPerGestionale is
                    // false, so codditt is dropped whenever the flag is false.
                    if (bConsideraCodiceDittaEAzienda || (!item.Key.Equals("codditt") && !item.Key.Equals("AziendaBusiness")||
                            (!bPerGestionale && item.Key.Equals("AziendaBusiness"))))
                    {
                        if (nomiCampiChiaveBus == "")
                        {
                            nomiCampiChiaveBus = item.Key;
                        }
                        else
                        {
                            nomiCampiChiaveBus = nomiCampiChiaveBus + "," + item.Key;
                        }	
                    }
                }
                // The check runs on the names only. A null result counts as missing columns: it
                // empties the names and returns false before any parameter is added.
                if(DB.QueryCustom.GetControllaEsistenzaBusSalvataggioDoc(nomiCampiChiaveBus)==null)
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, nomeProcedura, "Non sono stati trovati in business Bus_SavataggioDoc i campi: "+nomiCampiChiaveBus, Utility.ClsStrutture.enumTipoErrore.Critico);                
                    nomiCampiChiaveBus = string.Empty;                    
                    return false;
                }
                foreach (KeyValuePair<string, string> item in elementoDiLavoro.ListCampiValore)
                {
                    // These two nested tests are the same filter as the first loop, written as two
                    // conditions.
                    if (bConsideraCodiceDittaEAzienda || !item.Key.Equals("codditt")) 
                    {
                        if (bConsideraCodiceDittaEAzienda || !item.Key.Equals("AziendaBusiness") || !bPerGestionale)
                        {
                            // Separators depend on tipo. Insert gives "@v0,@v1"; UpdateWhere gives
                            // "k1=@v0 AND k2=@v1"; Update and UpdateConNull give "k1=@v0,k2=@v1";
                            // a prefix such as T turns each key into T.k1. Insert values carry no
                            // column names, which come from nomiCampiChiaveBus instead.
                            if (tipo == ClsStrutture.enumTipoStringaDaValori.Insert)
                            {
                                if (stringaDaValori != "")
                                {
                                    stringaDaValori = stringaDaValori + ",";
                                }
                            }
                            else if (tipo == ClsStrutture.enumTipoStringaDaValori.UpdateWhere)
                            {
                                if (stringaDaValori == "")
                                {
                                    if (usaPrefissoTabella) { stringaDaValori = prefissoTabella + "." + item.Key + "="; } else { stringaDaValori = item.Key + "="; }
                                }
                                else
                                {
                                    if (usaPrefissoTabella) { stringaDaValori = stringaDaValori + " AND " + prefissoTabella + "." + item.Key + "="; } else { stringaDaValori = stringaDaValori + " AND " + item.Key + "="; }
                                }
                            }
                            else if (tipo == ClsStrutture.enumTipoStringaDaValori.Update || tipo == ClsStrutture.enumTipoStringaDaValori.UpdateConNull)
                            {
                                if (stringaDaValori == "")
                                {
                                    if (usaPrefissoTabella) { stringaDaValori = prefissoTabella + "." + item.Key + "="; } else { stringaDaValori = item.Key + "="; }
                                }
                                else
                                {
                                    if (usaPrefissoTabella) { stringaDaValori = stringaDaValori + "," + prefissoTabella + "." + item.Key + "="; } else { stringaDaValori = stringaDaValori + "," + item.Key + "="; }
                                }
                            }

                            

                            if (bConNULL)
                            {
                                // With UpdateConNull, the codditt and AziendaBusiness columns get
                                // an empty string instead of NULL.
                                if (item.Key.Equals("codditt") || item.Key.Equals("AziendaBusiness"))
                                { 
                                    stringaDaValori = stringaDaValori + "''"; 
                                }
                                else 
                                { 
                                    stringaDaValori = stringaDaValori + "NULL"; 
                                }
                            }
                            else
                            {
                                // The placeholder number is the list's current Count, so numbering
                                // continues across calls until AssociaChiaviOggettoSDK clears the
                                // list. A principal with two values takes @v0 and @v1, and the
                                // next element starts at @v2.
                                sValore = "@v" + parametriValori.Count;
                                parametriValori.Add(new System.Data.SqlClient.SqlParameter(sValore, item.Value));
                                stringaDaValori = stringaDaValori + sValore;
                            }
                        }
                    }
                }
                
                return true;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, nomeProcedura, "Si è verificata la seguente eccezione nella routine di composizione stringa sql da valori chiave gestionale: " + ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Critico);
                // Only the names are reset here; any partial value string and any parameters
                // already added remain.
                nomiCampiChiaveBus = string.Empty;
                return false;
            }
        }





        /// <summary>
        /// Returns the first element whose bPrincipale is set, without examining later ones. A null
        /// list throws in the loop and ends in the catch, which reports the error and returns
        /// false.
        /// </summary>
        public bool TrovaElementoPrincipale(List<ClsInfoSalvataggio> datiDaBusiness, out ClsInfoSalvataggio elementoPrincipale)
        {
            string metodo = "TrovaElementoPrincipale";
            string nomeProcedura = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, metodo);
         
            try
            {
                bool elementoPrincipaleTrovato = false;
                foreach (ClsInfoSalvataggio item in datiDaBusiness)
                {
                    if (item.bPrincipale)
                    {
                        elementoPrincipale = item;
                        elementoPrincipaleTrovato = true;
                        return true;
                    }
                }
                // After the loop the flag is always false, so this branch reports the missing
                // principal element, naming ClsFramework.TitoloProgramma, and returns false.
                if (!elementoPrincipaleTrovato)
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, nomeProcedura, "Non è stato specificato un elemento pricipale nell'array dei campi gestionale di relazione con " + ClsFramework.TitoloProgramma, Utility.ClsStrutture.enumTipoErrore.Critico);
                    elementoPrincipale = null;
                    return false;
                }
                elementoPrincipale = null;
                return false;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, nomeProcedura, "Si è verificata la seguente eccezione nella routine di ricerca elemento principale:" + ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Critico);
                elementoPrincipale = null;
                return false;
            }
        }



	}
}
