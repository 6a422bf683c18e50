/*
 * Business-layer wrappers over records in the DB namespace. Each entity class copies its fields to
 * and from its DB counterpart and wraps calls in try/catch. On an exception it reports through
 * ClsGestioneMessaggi.GeneraErrore with a caller tag from GetChiamante, then returns a fallback
 * such as null, -1, false or a partly filled collection. Static methods report with the shared
 * senderStatico field because they have no instance sender; instance methods use senderPerGestore
 * from Cls_Base. ClsBUSLinkOggettiCategorie decides automatic filing by querying link rows in four
 * passes that widen serie and registro to "*", and SetValue checks each candidate row's where
 * filter before copying its settings out. ClsCampiTabella_Collection checks that a table's fields
 * match its business object's fields one to one, and in type and length.
 */
namespace GestoreFramework
{
    using System;
    using System.Collections.Generic;
    using Utility;
    using GestoreMessaggi;
    using DB;

    /// <summary>
    /// List of ClsASLottiTestata that also carries a paging row total; the total is a separate
    /// value from Count, and nothing here links the two.
    /// </summary>
    [Serializable()]
    public class ClsASLottiTestata_Collection : System.Collections.Generic.List<GestoreFramework.ClsASLottiTestata>
    {
        //dichiarazione di eventuali campi esterni alla tabella
        private int _totaleRighePerPaginazione;




        public ClsASLottiTestata_Collection()
        {
        }

        //codice per il totale delle righe ottenute dalla query, preso dal GestoreBF
        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }







    /// <summary>
    /// Holds a class-name constant and one static master-machine check; the constructor only
    /// forwards the sender to Cls_Base.
    /// </summary>
    public class ClsBFLive : Cls_Base
    {
        public const string NomeClasse = "ClsBFLive";

        public ClsBFLive(object senderPerGestore) : base(senderPerGestore)
        {
        }


        /// <summary>
        /// The return value only says whether the check ran without an exception; isAbilitato says
        /// whether this machine is the configured master. Example: the parameter is "SRV01" and the
        /// local name is "srv01", giving isAbilitato true and a return of true. If the parameter is
        /// null, isAbilitato is false and the return is still true. On an exception, err holds the
        /// text, the return is false and isAbilitato stays false.
        /// </summary>
        public static bool EseguiAggiornamentoMaster(out bool isAbilitato, out string err)
        {
            // Both outs are assigned before the try so they hold defined values on the exception
            // path too.
            err = null;
            isAbilitato = false;
            try
            {
                // A null value means no master is configured; the null test below then leaves
                // isAbilitato false on every machine.
                string nomePCMaster = DB.Parametri.GetNomeMacchinaDaemonAgg();
                    // This using has no braces, so it covers only the following if statement; the
                    // ClsSecurity is disposed right after the name comparison.
                    using (var objSecurity = new ClsSecurity(null))

                    if (nomePCMaster != null && nomePCMaster.ToLower() == objSecurity.GetNomeMacchina().ToLower())
                    {

                    isAbilitato = true;
                }
                return true;
            }
            catch (Exception e)
            {
                // err receives the full exception text, including inner exceptions and stack
                // trace, instead of going through GeneraErrore.
                err = e.ToString();
            }
            return false;
        }




        /// <summary>
        /// Nested collection of ClsBFLive with the same paging total as the other collections here.
        /// </summary>
        [Serializable()]
        public class ClsBFLive_Collection : System.Collections.Generic.List<ClsBFLive>
        {
            //dichiarazione di eventuali campi esterni alla tabella
            public int _totaleRighePerPaginazione;
            public ClsBFLive_Collection()
            {
            }

            //codice per il totale delle righe ottenute dalla query, preso dal GestoreBF
            public int TotaleRighePerPaginazione
            {
                get { return _totaleRighePerPaginazione; }
                set { _totaleRighePerPaginazione = value; }
            }
        }
    }












    /// <summary>
    /// Holds one link between a business object and a category, with its filing settings. The
    /// static methods pick the link row that enables automatic filing for a given object, serie and
    /// registro.
    /// </summary>
    public class ClsBUSLinkOggettiCategorie : Cls_Base
    {


        

        private const string NomeClasse = "ClsBUSLinkOggettiCategorie";
        /// <summary>
        /// Shared by every static caller as the sender passed to GeneraErrore; it is a single
        /// static value, not per instance.
        /// </summary>
        public static object senderStatico;

        private string _AziendaBusiness;
        private string _CodOggetto;
        private int? _ProgressivoTipo;
        private int? _CodCategoria;
        private string _TipologiaOggetto;
        private bool _ArchiviazioneAutomatica;
        private string _Serie;
        private bool _FascicoloAutomatico;
        private string _TabellaGestionale;
        private bool _ArchiviazioneConBarcode;
        private string _Registro;
        private string _FiltroWhere;
        private int? _wmt_Codice;
        /// <summary>
        /// Plain flag; nothing in this class reads or sets it apart from the property.
        /// </summary>
        private bool _IsNew;





        public ClsBUSLinkOggettiCategorie()
        {
        }

        public ClsBUSLinkOggettiCategorie(object sender) : base(sender)
        {
        }






        public string AziendaBusiness
        {
            get { return _AziendaBusiness; }
            set { _AziendaBusiness = value; }
        }

        public string CodOggetto
        {
            get { return _CodOggetto; }
            set { _CodOggetto = value; }
        }

        public int? ProgressivoTipo
        {
            get { return _ProgressivoTipo; }
            set { _ProgressivoTipo = value; }
        }

        public int? CodCategoria
        {
            get { return _CodCategoria; }
            set { _CodCategoria = value; }
        }

        public string TipologiaOggetto
        {
            get { return _TipologiaOggetto; }
            set { _TipologiaOggetto = value; }
        }

        public bool ArchiviazioneAutomatica
        {
            get { return _ArchiviazioneAutomatica; }
            set { _ArchiviazioneAutomatica = value; }
        }

        public string Serie
        {
            get { return _Serie; }
            set { _Serie = value; }
        }

        public bool FascicoloAutomatico
        {
            get { return _FascicoloAutomatico; }
            set { _FascicoloAutomatico = value; }
        }

        public string TabellaGestionale
        {
            get { return _TabellaGestionale; }
            set { _TabellaGestionale = value; }
        }

        public bool ArchiviazioneConBarcode
        {
            get { return _ArchiviazioneConBarcode; }
            set { _ArchiviazioneConBarcode = value; }
        }

        public string Registro
        {
            get { return _Registro; }
            set { _Registro = value; }
        }
        public string FiltroWhere
        {
            get { return _FiltroWhere; }
            set { _FiltroWhere = value; }
        }


        public int? wmt_Codice
        {
            get { return _wmt_Codice; }
            set { _wmt_Codice = value; }
        }

        public bool IsNew
        {
            get { return _IsNew; }
            set { _IsNew = value; }
        }




        /// <summary>
        /// Delegates the where-filter test to the DB layer with the caller's key-field values, the
        /// table name, the filter and the company, and returns that result unchanged. On an
        /// exception it does not call GeneraErrore: it puts the inner exception's text in sErrore
        /// (or the outer one's if there is none) and returns false. The caller therefore sees a
        /// failing check and a crashing check the same way, and can tell them apart only through
        /// sErrore.
        /// </summary>
        public static bool FascicolazioneAutomaticaPossibileVerificaWhere(string AziendaBusiness, Dictionary<string, string> ListCampiValoreChiave, string TabellaGestionale, string FiltroWhere, out string sErrore)
        {
            string nomeMetodo = "FascicolazioneAutomaticaPossibileVerificaWhere";
            string chiamante = GetChiamante(NomeClasse, nomeMetodo);
            // Set to empty rather than null so that a result reached without an exception always
            // leaves a non-null string.
            sErrore = "";
            try
            {
                
                
                return DB.BUS_LinkOggettiCategorie.GetChekVerificaWhereFascicoloAutomatico(ListCampiValoreChiave, TabellaGestionale, FiltroWhere, AziendaBusiness);
                

            }
            catch (Exception exc)
            {
                sErrore = exc.InnerException != null ? exc.InnerException.ToString() : exc.ToString();
                return false;
            }
        }
        /// <summary>
        /// Looks for an enabling link row in four passes, from most specific to most generic: the
        /// exact serie and registro, then the serie with registro "*", then serie "*" with the
        /// registro, then "*" and "*". The first row in the first pass that has a flag set to "S"
        /// and whose filter passes wins. That row fills the outs and the method returns true.
        /// Example: if rows exist only for serie "A" with registro "*", pass 1 finds nothing and
        /// pass 2 returns that row. If no row qualifies, the result is false.
        /// </summary>
        public static bool FascicolazioneAutomaticaPossibile(string par_aziendaBusiness, string par_CodOggetto, string par_tipologiaOggetto, string par_serie, string par_registro, Dictionary<string, string> ListCampiValoreChiave, out int idwmt_Codice, out string TabellaGestionale, out string FiltroWhere, out bool bFascicoliAutomaticiContabilizzazione)
        {
            string nomeMetodo = "FascicolazioneAutomaticaPossibile";
            string chiamante = GetChiamante(NomeClasse, nomeMetodo);

            // SetValue writes these only when it accepts a row, so a false result leaves 0, empty,
            // empty and false.
            idwmt_Codice = 0;
            TabellaGestionale = String.Empty;
            FiltroWhere = String.Empty;
            bFascicoliAutomaticiContabilizzazione = false;

            try
            {

                
                
               


                // Each pass starts from a fresh collection variable; GetFascicoloAutomatico
                // supplies its rows through the out parameter.
                DB.BUS_LinkOggettiCategorie_Collection itemsLinkOggetti = new DB.BUS_LinkOggettiCategorie_Collection();
                // Receives the where-check error text from SetValue; each check overwrites it, and
                // the method does not pass it back to its caller.
                string sErrore = "";

                // Pass 1 uses the exact serie and registro given by the caller.
                if (DB.BUS_LinkOggettiCategorie.GetFascicoloAutomatico(par_aziendaBusiness, par_CodOggetto, par_tipologiaOggetto, par_serie, par_registro, out itemsLinkOggetti))
                {

                    foreach (DB.BUS_LinkOggettiCategorie item1 in itemsLinkOggetti)
                    {

                        //controllo se il filtro dice S o contabilizzazione
                        if ((item1.FascicoloAutomatico == "S" || item1.FascicoliAutomaticiContabilizzazione == "S"))
                        {
                             // SetValue returns true only when the row's filter is blank or
                             // passes. A row whose filter fails lets the loop try the next row in
                             // the same pass before the search widens.
                             if (SetValue(par_aziendaBusiness, ListCampiValoreChiave, ref idwmt_Codice, ref TabellaGestionale, ref FiltroWhere, ref bFascicoliAutomaticiContabilizzazione, ref sErrore, item1))
                            { return true; }
                        }
                    }
                }

                itemsLinkOggetti = new DB.BUS_LinkOggettiCategorie_Collection();

                // Pass 2 replaces registro with the "*" wildcard while keeping the serie.
                if (DB.BUS_LinkOggettiCategorie.GetFascicoloAutomatico(par_aziendaBusiness, par_CodOggetto, par_tipologiaOggetto, par_serie, "*", out itemsLinkOggetti))
                {

                    foreach (DB.BUS_LinkOggettiCategorie item2 in itemsLinkOggetti)
                    {

                        if ((item2.FascicoloAutomatico == "S" || item2.FascicoliAutomaticiContabilizzazione == "S"))
                        {
                            if (SetValue(par_aziendaBusiness, ListCampiValoreChiave, ref idwmt_Codice, ref TabellaGestionale, ref FiltroWhere, ref bFascicoliAutomaticiContabilizzazione, ref sErrore, item2))
                                { return true; }
                        }
                    }
                }
                itemsLinkOggetti = new DB.BUS_LinkOggettiCategorie_Collection();
                // Pass 3 replaces serie with "*" but keeps the registro, so a row matching only
                // the serie outranks one matching only the registro.
                if (DB.BUS_LinkOggettiCategorie.GetFascicoloAutomatico(par_aziendaBusiness, par_CodOggetto, par_tipologiaOggetto, "*", par_registro, out itemsLinkOggetti))
                {

                    foreach (DB.BUS_LinkOggettiCategorie item3 in itemsLinkOggetti)
                    {

                        if ((item3.FascicoloAutomatico == "S" || item3.FascicoliAutomaticiContabilizzazione == "S"))
                        {
                            if (SetValue(par_aziendaBusiness, ListCampiValoreChiave, ref idwmt_Codice, ref TabellaGestionale, ref FiltroWhere, ref bFascicoliAutomaticiContabilizzazione, ref sErrore, item3))
                                { return true; }
                        }
                    }
                }
                itemsLinkOggetti = new DB.BUS_LinkOggettiCategorie_Collection();
                // Pass 4 uses "*" for both, the most generic row for this company, object and
                // tipologia.
                if (DB.BUS_LinkOggettiCategorie.GetFascicoloAutomatico(par_aziendaBusiness, par_CodOggetto, par_tipologiaOggetto, "*", "*", out itemsLinkOggetti))
                {

                    foreach (DB.BUS_LinkOggettiCategorie item4 in itemsLinkOggetti)
                    {

                        if ((item4.FascicoloAutomatico == "S" || item4.FascicoliAutomaticiContabilizzazione == "S"))
                        {
                            if (SetValue(par_aziendaBusiness, ListCampiValoreChiave, ref idwmt_Codice, ref TabellaGestionale, ref FiltroWhere, ref bFascicoliAutomaticiContabilizzazione, ref sErrore, item4))
                                { return true; }

                        }
                    }
                }

                // No row in any of the four passes had an "S" flag together with a passing filter.
                return false;

                
            }
            catch (Exception exc)
            {
                // Errors here are reported as blocking through senderStatico, unlike the where
                // helper, which only returns text.
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, exc.ToString(), ClsStrutture.enumTipoErrore.BloccanteStandard);
                return false;
            }
        }

        /// <summary>
        /// Decides whether one link row applies and, if it does, copies its settings into the
        /// caller's ref variables. A row applies when its trimmed FiltroWhere is empty, or when
        /// FascicolazioneAutomaticaPossibileVerificaWhere returns true for the caller's key values.
        /// When the row applies, FiltroWhere, the contabilizzazione flag and TabellaGestionale are
        /// always overwritten. idwmt_Codice is overwritten only under the module and null
        /// conditions below; otherwise it keeps its prior value, which is 0 when the caller starts.
        /// </summary>
        private static bool SetValue(string AziendaBus, Dictionary<string, string> ListCampiValoreChiave, ref int idwmt_Codice, ref string TabellaGestionale, ref string FiltroWhere, ref bool bFascicoliAutomaticiContabilizzazione, ref string errore, DB.BUS_LinkOggettiCategorie item)
        {
            bool check = false;
            // Only an empty or whitespace-only filter skips the database check; for example, "  "
            // trims to empty and the row is accepted directly.
            if ((item.FiltroWhere.Trim() != string.Empty))
            {
                // The check's error text lands in the caller's errore; a check that throws returns
                // false, so the row is rejected.
                if (FascicolazioneAutomaticaPossibileVerificaWhere(AziendaBus, ListCampiValoreChiave, item.TabellaGestionale, item.FiltroWhere, out errore))
                {
                    check = true;
                }
            }
            else
                check = true;


            if (check)
            {
                // The module check is made for this computer, so the same link row can yield a
                // code on one machine and 0 on another.
                ClsSecurity sec = new ClsSecurity(null);

                if (sec.IsComputerAbilitatoModulo(ClsStrutture.enumModuli.WorkManagerTesti))
                {
                    // A null wmt_Codice on the row leaves idwmt_Codice as it was even when the
                    // module is enabled.
                    if (item.wmt_Codice != null)
                    {
                        //Se il Workmanager è abilitato come modulo in questo computer, estraggo il Codice

                        idwmt_Codice = (int)item.wmt_Codice;
                    }
                }

                // Returned trimmed, so the caller gets the filter without surrounding spaces.
                FiltroWhere = item.FiltroWhere.Trim();
                // Only an exact "S" gives true; "s", "N" or null give false.
                bFascicoliAutomaticiContabilizzazione = (item.FascicoliAutomaticiContabilizzazione == "S" ? true : false);
                TabellaGestionale = item.TabellaGestionale;
            }
            return check;
        }


        /// <summary>
        /// Nested collection of link objects with the usual paging total.
        /// </summary>
        [Serializable()]
        public class ClsBUSLinkOggettiCategorie_Collection : System.Collections.Generic.List<ClsBUSLinkOggettiCategorie>
        {
            //dichiarazione di eventuali campi esterni alla tabella
            private int _totaleRighePerPaginazione;




            public ClsBUSLinkOggettiCategorie_Collection()
            {
            }

            //codice per il totale delle righe ottenute dalla query, preso dal GestoreBF
            public int TotaleRighePerPaginazione
            {
                get { return _totaleRighePerPaginazione; }
                set { _totaleRighePerPaginazione = value; }
            }
        }
    }







	/// <summary>
	/// Holds CodScheda and NumCampo pairs loaded per category and mapped from
	/// DB.CampiCategoriaNonVisibiliWeb rows.
	/// </summary>
	public class ClsCampiCategoriaNonVisibiliWeb : Cls_Base
    {
        private const string NomeClasse = "ClsCampiCategoriaNonVisibiliWeb";
		
		
		private int _CodScheda;
		private int _NumCampo;
		
		
			
			public ClsCampiCategoriaNonVisibiliWeb() {}
		
			public ClsCampiCategoriaNonVisibiliWeb(object sender) : base(sender) {}

		
		
		
			public int CodScheda{
				get{return _CodScheda;}
				set{_CodScheda = value;}
			}
			
			public int NumCampo{
				get{return _NumCampo;}
				set{_NumCampo = value;}
			}


        /// <summary>
        /// An instance method, because it reports errors through this object's senderPerGestore. It
        /// returns an empty collection when the DB layer returns null, and null when any exception
        /// occurs. Callers must therefore treat null as a failure, and an empty collection as no
        /// rows.
        /// </summary>
        public ClsCampiCategoriaNonVisibiliWeb_Collection GetCollectionForCategoria(int idCategoria)
        {
            string nomeMetodo = "GetCollectionForCategoria";
            string chiamante = GetChiamante(NomeClasse, nomeMetodo);
            try
            {
                DB.CampiCategoriaNonVisibiliWeb_Collection dbCollection = DB.CampiCategoriaNonVisibiliWeb.GetCollectionForCategoria(idCategoria);
                ClsCampiCategoriaNonVisibiliWeb_Collection coll = new ClsCampiCategoriaNonVisibiliWeb_Collection();

                if (dbCollection != null)
                {
                    foreach (DB.CampiCategoriaNonVisibiliWeb dbCampi1 in dbCollection)
                    {
                        // Each DB row becomes a new object built from the DB values only; it does
                        // not carry this instance's sender.
                        coll.Add(GetCampiCategoriaNonVisibiliWebByDB(dbCampi1));
                    }
                }
                return coll;
            }
            catch (Exception exc)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, exc.ToString(), ClsStrutture.enumTipoErrore.BloccanteStandard);
                return null;
            }
        }

        /// <summary>
        /// Reads both nullable values with .Value, so a row with a null NumCampo or CodScheda
        /// throws. That exception reaches GetCollectionForCategoria's catch, which then returns
        /// null for the whole collection.
        /// </summary>
        private ClsCampiCategoriaNonVisibiliWeb GetCampiCategoriaNonVisibiliWebByDB(DB.CampiCategoriaNonVisibiliWeb t)
        {
            return new ClsCampiCategoriaNonVisibiliWeb()
            {
                NumCampo = t.NumCampo.Value,
                CodScheda = t.CodScheda.Value,
            };
        }
    }
    [Serializable()]
	public class ClsCampiCategoriaNonVisibiliWeb_Collection : System.Collections.Generic.List<ClsCampiCategoriaNonVisibiliWeb>
    {
        //dichiarazione di eventuali campi esterni alla tabella
        private int _totaleRighePerPaginazione;




        public ClsCampiCategoriaNonVisibiliWeb_Collection()
        {
        }

        //codice per il totale delle righe ottenute dalla query, preso dal GestoreBF
        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }








	/// <summary>
	/// Describes one field of a table: table and field codes, position, name, type, length and
	/// several string-valued flags. GetDB and ValorizzaRecordByDB convert to and from
	/// DB.CampiTabella. Insert, Update and Delete send a freshly built DB record, and the static
	/// getters map DB rows back.
	/// </summary>
	public class ClsCampiTabella : Cls_Base{
        /// <summary>
        /// Sender shared by all static methods of this class when they report errors.
        /// </summary>
        public static object senderStatico;
        private const string NomeClasse = "ClsCampiTabella";
		
		
		private int _CodTabella;
		private int _CodCampo;
		private int _Posizione;
		private string _Nome;
		private string _Tipo;
		private short _Lunghezza;
		private string _ChiavePrimaria;
		private string _ValDefault;
		private string _Univoco;
		private string _Obbligatorio;
		private string _Visibile;
		private string _Autoincrementante;
		private string _Metadato;
		private string _CampoOggettoBus;
		
		
			
            public ClsCampiTabella()
            {

            }

            public ClsCampiTabella(object senderPerGestore): base(senderPerGestore)
        {
        }

		
		
			public int CodTabella{
				get{return _CodTabella;}
				set{_CodTabella = value;}
			}
			
			public int CodCampo{
				get{return _CodCampo;}
				set{_CodCampo = value;}
			}
			
			public int Posizione{
				get{return _Posizione;}
				set{_Posizione = value;}
			}
			
			public string Nome{
				get{return _Nome;}
				set{_Nome = value;}
			}
			
			public string Tipo{
				get{return _Tipo;}
				set{_Tipo = value;}
			}
			
			public short Lunghezza{
				get{return _Lunghezza;}
				set{_Lunghezza = value;}
			}
			
			public string ChiavePrimaria{
				get{return _ChiavePrimaria;}
				set{_ChiavePrimaria = value;}
			}
			
			public string ValDefault{
				get{return _ValDefault;}
				set{_ValDefault = value;}
			}
			
			public string Univoco{
				get{return _Univoco;}
				set{_Univoco = value;}
			}
			
			public string Obbligatorio{
				get{return _Obbligatorio;}
				set{_Obbligatorio = value;}
			}
			
			public string Visibile{
				get{return _Visibile;}
				set{_Visibile = value;}
			}
			
			public string Autoincrementante{
				get{return _Autoincrementante;}
				set{_Autoincrementante = value;}
			}
			
			public string Metadato{
				get{return _Metadato;}
				set{_Metadato = value;}
			}
			
			public string CampoOggettoBus{
				get{return _CampoOggettoBus;}
				set{_CampoOggettoBus = value;}
			}

        /// <summary>
        /// Copies a DB row into a new object. CodTabella, CodCampo, Posizione and Lunghezza are
        /// read with .Value, so a null in any of them throws; the method then reports it and
        /// returns null. The string fields are copied as they are, nulls included.
        /// </summary>
        public static ClsCampiTabella GetDB(DB.CampiTabella db)
        {
            string nomeMetodo = "GetDB";
            string chiamante = GetChiamante(NomeClasse, nomeMetodo);
            try
            {
                return new ClsCampiTabella()
                {
                    CodTabella = db.CodTabella.Value,
                    CodCampo = db.CodCampo.Value,
                    Posizione = db.Posizione.Value,
                    Nome = db.Nome,
                    Tipo = db.Tipo,
                    Lunghezza = db.Lunghezza.Value,
                    ChiavePrimaria = db.ChiavePrimaria,
                    ValDefault = db.ValDefault,
                    Univoco = db.Univoco,
                    Obbligatorio = db.Obbligatorio,
                    Visibile = db.Visibile,
                    Autoincrementante = db.Autoincrementante,
                    Metadato = db.Metadato
                    , CampoOggettoBus = db.CampoOggettoBus
                };
            }
            catch (Exception exc)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, exc.ToString(), ClsStrutture.enumTipoErrore.BloccanteStandard);
                return null;
            }
        }

        /// <summary>
        /// Builds a new DB record from the current properties; the int and short values convert
        /// implicitly to the DB record's nullable fields read by GetDB.
        /// </summary>
        public DB.CampiTabella ValorizzaRecordByDB()
        {
            string nomeMetodo = "ValorizzaRecordByDB";
            string chiamante = GetChiamante(NomeClasse, nomeMetodo);
            try
            {
                return new DB.CampiTabella()
                {
                    CodTabella = CodTabella,
                    CodCampo = CodCampo,
                    Posizione = Posizione,
                    Nome = Nome,
                    Tipo = Tipo,
                    Lunghezza = Lunghezza,
                    ChiavePrimaria = ChiavePrimaria,
                    ValDefault = ValDefault,
                    Univoco = Univoco,
                    Obbligatorio = Obbligatorio,
                    Visibile = Visibile,
                    Autoincrementante = Autoincrementante,
                    Metadato = Metadato
                    , CampoOggettoBus = CampoOggettoBus
                };
            }
            catch (Exception exc)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, exc.ToString(), ClsStrutture.enumTipoErrore.BloccanteStandard);
                return null;
            }
        }


        /// <summary>
        /// Returns true for every object, so Insert and Update always go on to the DB call unless
        /// an exception occurs.
        /// </summary>
        private bool Valida()
        {
            return true;
        }
        /// <summary>
        /// Returns true for every object, so Delete always reaches the DB call.
        /// </summary>
        private bool ValidaCancellazione()
        {
            return true;
        }


        /// <summary>
        /// Returns whatever DB.CampiTabella.Insert returns, or -1 when validation fails or an
        /// exception is reported.
        /// </summary>
        public int Insert()
        {
            string nomeMetodo = "Insert";
            string chiamante = GetChiamante(NomeClasse, nomeMetodo);
            try
            {
                if (!Valida())
                {
                    return -1;
                }
                DB.CampiTabella db = ValorizzaRecordByDB();
                return db.Insert();
            }
            catch (Exception exc)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, exc.ToString(), ClsStrutture.enumTipoErrore.BloccanteStandard);
                return -1;
            }
        }

        /// <summary>
        /// Same flow as Insert: the current properties are copied into a new DB record and its
        /// Update result is returned, with -1 on failure.
        /// </summary>
        public int Update()
        {
            string nomeMetodo = "Update";
            string chiamante = GetChiamante(NomeClasse, nomeMetodo);
            try
            {
                if (!Valida())
                {
                    return -1;
                }
                DB.CampiTabella db = ValorizzaRecordByDB();
                return db.Update();
            }
            catch (Exception exc)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, exc.ToString(), ClsStrutture.enumTipoErrore.BloccanteStandard);
                return -1;
            }
        }

        /// <summary>
        /// The check is inverted compared with Insert and Update, but the outcome is the same: -1
        /// unless ValidaCancellazione passes and the DB Delete runs.
        /// </summary>
        public int Delete()
        {
            string nomeMetodo = "Delete";
            string chiamante = GetChiamante(NomeClasse, nomeMetodo);
            try
            {
                if (ValidaCancellazione())
                {
                    DB.CampiTabella db = ValorizzaRecordByDB();
                    return db.Delete();
                }
                return -1;
            }
            catch (Exception exc)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, exc.ToString(), ClsStrutture.enumTipoErrore.BloccanteStandard);
                return -1;
            }
        }

        /// <summary>
        /// Returns null both when no row exists and after a reported exception; only the exception
        /// case produces a message.
        /// </summary>
        public static ClsCampiTabella GetByPk(int codTab, int codCampo)
        {
            string nomeMetodo = "GetByPK";
            string chiamante = GetChiamante(NomeClasse, nomeMetodo);
            try
            {
                DB.CampiTabella db = DB.CampiTabella.GetByPk(codTab, codCampo);
                if (db != null)
                {
                    return GetDB(db);
                }
                return null;
            }
            catch (Exception exc)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, exc.ToString(), ClsStrutture.enumTipoErrore.BloccanteStandard);
                return null;
            }
        }

        /// <summary>
        /// Maps the single row returned by DB.CampiTabella.GetCampoKeyTabella for the table, or
        /// returns null when there is none.
        /// </summary>
        public static ClsCampiTabella GetCampoKeyTabella(int codTab)
        {
            string nomeMetodo = "GetCampoKeyTabella";
            string chiamante = GetChiamante(NomeClasse, nomeMetodo);
            try
            {
                DB.CampiTabella db = DB.CampiTabella.GetCampoKeyTabella(codTab);
                if (db != null)
                {
                    return GetDB(db);
                }
                return null;
            }
            catch (Exception exc)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, exc.ToString(), ClsStrutture.enumTipoErrore.BloccanteStandard);
                return null;
            }
        }

        /// <summary>
        /// The collection is created before the try, so an exception returns the rows mapped so far
        /// instead of null. A row that GetDB cannot map is added as a null entry, because GetDB
        /// returns null and List accepts it.
        /// </summary>
        public static ClsCampiTabella_Collection GetAll()
        {
            string nomeMetodo = "GetAll";
            string chiamante = GetChiamante(NomeClasse, nomeMetodo);
            ClsCampiTabella_Collection coll = new ClsCampiTabella_Collection();
            try
            {

                DB.CampiTabella_Collection dbCollection = DB.CampiTabella.GetAllCollection();
                if (dbCollection != null)
                {
                    foreach (DB.CampiTabella tab in dbCollection)
                    {
                        coll.Add((GetDB(tab)));
                    }
                }
                return coll;
            }
            catch (Exception exc)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, exc.ToString(), ClsStrutture.enumTipoErrore.BloccanteStandard);
                return coll;
            }
        }
        /// <summary>
        /// Same mapping as GetAll, restricted to the fields returned by DB.CampiTabella.GetByCodice
        /// for one table code.
        /// </summary>
        public static ClsCampiTabella_Collection GetAllByCodTabella(int codtabella)
        {
            string nomeMetodo = "GetAll";
            string chiamante = GetChiamante(NomeClasse, nomeMetodo);
            ClsCampiTabella_Collection coll = new ClsCampiTabella_Collection();
            try
            {

                DB.CampiTabella_Collection dbCollection = DB.CampiTabella.GetByCodice(codtabella);
                if (dbCollection != null)
                {
                    foreach (DB.CampiTabella tab in dbCollection)
                    {
                        coll.Add((GetDB(tab)));
                    }
                }
                return coll;
            }
            catch (Exception exc)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, exc.ToString(), ClsStrutture.enumTipoErrore.BloccanteStandard);
                return coll;
            }
        }

        /// <summary>
        /// Same mapping as GetAll over the rows that DB.CampiTabella.GetByCodiceMultifile returns
        /// for the category id.
        /// </summary>
        public static ClsCampiTabella_Collection GetByCodiceMultifile(int idCategoria)
        {
            string nomeMetodo = "GetByCodiceMultifile";
            string chiamante = GetChiamante(NomeClasse, nomeMetodo);
            ClsCampiTabella_Collection coll = new ClsCampiTabella_Collection();
            try
            {

                DB.CampiTabella_Collection dbCollection = DB.CampiTabella.GetByCodiceMultifile(idCategoria);
                if (dbCollection != null)
                {
                    foreach (DB.CampiTabella tab in dbCollection)
                    {
                        coll.Add((GetDB(tab)));
                    }
                }
                return coll;
            }
            catch (Exception exc)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, exc.ToString(), ClsStrutture.enumTipoErrore.BloccanteStandard);
                return coll;
            }
        }
    }








    /// <summary>
    /// List of table fields with the usual paging total and a check of the fields' links against a
    /// business object.
    /// </summary>
    [Serializable()]
    public class ClsCampiTabella_Collection : System.Collections.Generic.List<ClsCampiTabella>
    {
        //dichiarazione di eventuali campi esterni alla tabella
        private int _totaleRighePerPaginazione;




        public ClsCampiTabella_Collection()
        {
        }

        //codice per il totale delle righe ottenute dalla query, preso dal GestoreBF
        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }



        /// <summary>
        /// Validates this list, taken as the fields of table codTabella, against business object
        /// codBusOggetto. It returns true with strErrori empty when the links are consistent. A
        /// missing table, a missing object or a null field list each stop the check at once with a
        /// single message. Otherwise four kinds of problem are gathered into strErrori before the
        /// result is decided.
        /// </summary>
        public bool ValidaAssociazioneOggetto(int codTabella, string codBusOggetto, ref string strErrori)
        {
            strErrori = string.Empty;
            // The table must exist; its Descrizione is used in the messages below.
            clsTabelle tabBase = clsTabelle.GetByPKStatic(codTabella);
            if (tabBase == null)
            {
                strErrori = "Tabella di base con codice " + codTabella.ToString() + " non trovata";
                return false;
            }
            else
            {
                string[] listaCampiOggetto = null;
                // The object and its field list are loaded only when an object code is given;
                // otherwise listaCampiOggetto stays null and is not used.
                if (!string.IsNullOrEmpty(codBusOggetto))
                {
                    DB.BUS_Oggetti oggetto = DB.BUS_Oggetti.GetByPk(codBusOggetto);
                    if (oggetto == null)
                    {
                        strErrori = "La tabella di base " + tabBase.Descrizione + " risulta associata all'oggetto business che ha codice " + codBusOggetto + Environment.NewLine +
                            " tale oggetto non risulta esistente";
                        return false;
                    }
                    ClsBusOggetti businessOggetti = new ClsBusOggetti();
                    // A null list stops here. An empty array does not, and then every linked table
                    // field is reported as not part of the object.
                    listaCampiOggetto = businessOggetti.GetCampiOggettoPerAssociazioneMultifileTabBase(codBusOggetto);
                    if (listaCampiOggetto == null)
                    {
                        strErrori = "Nessun campo legato alla tabella di base " + tabBase.Descrizione;
                        return false;
                    }
                }

                //se tabella non ha oggetto associato, non devono esistere campi legati ad oggetti
                if (string.IsNullOrEmpty(codBusOggetto))
                {
                    // With no object, even one field carrying a CampoOggettoBus value fails the
                    // check.
                    if (this.FindAll(x => !string.IsNullOrEmpty(x.CampoOggettoBus)).Count > 0)
                    {
                        strErrori = "I campi della tabella di base risultano avere dei campi oggetto collegati ma la tabella di base non ha nessun oggetto collegato";
                        return false;
                    }
                }
                else
                {
                    string campiOggettoNonAssociati = string.Empty;
                    string campiOggettoAssociatiPiuCampi = string.Empty;
                    foreach (string s in listaCampiOggetto)
                    {
                        // Case-insensitive count of table fields linked to object field s.
                        // Example: "Importo", linked from fields "importo" and "IMPORTO", gives
                        // cont 2 and is listed as linked to several fields; cont 0 lists it as not
                        // linked.
                        int cont = this.FindAll(x => string.Compare(x.CampoOggettoBus, s, true) == 0).Count;
                        if (cont == 0)
                            campiOggettoNonAssociati += s + Environment.NewLine;
                        else if (cont > 1)
                            campiOggettoAssociatiPiuCampi += s + Environment.NewLine;
                    }

                    string campiTabellaAssociatiAdOggettoDiversoDaIndicato = string.Empty;
                    string campiTabellaAssociati1A1ConDiscordanza = string.Empty;
                    // Reverse direction: each table field's link must name a field of the object.
                    foreach (ClsCampiTabella t in this)
                    {
                        if (!string.IsNullOrEmpty(t.CampoOggettoBus))
                        {
                            bool found = false;
                            foreach (string s in listaCampiOggetto)
                            {
                                if (string.Compare(t.CampoOggettoBus, s, true) == 0)
                                {
                                    found = true;
                                    break;
                                }
                                
                            }

                            if (!found)
                            {
                                campiTabellaAssociatiAdOggettoDiversoDaIndicato += t.CampoOggettoBus + Environment.NewLine;
                                // An unknown name is only reported as foreign; the type comparison
                                // below needs a matching object field, so it is skipped.
                                continue;
                            }

                            //a questo punto il campo oggetto associato esiste anche sulla business, controllo se associato 1:1 e se c'è discordanza
                            //in questo caso, sfruttando la business, estraggo il tipo che il campo business dovrebbe avere e confronto per tipo e lunghezza
                            DB.filtro filtroCampi = DB.filtro.GetSysColumnsType("BUS_SalvataggioDoc", t.CampoOggettoBus);
                            // The table field's type and length are reloaded from the database by
                            // table code and field code, not taken from this list.
                            DB.CampiTabella campoTabBase = DB.CampiTabella.GetByCodiceNumCampo(codTabella, t.CodCampo);
                            // The column info's tipo string is parsed as the length for the
                            // comparison; a non-numeric value leaves 0.
                            int ilunghCampoBus = 0; int.TryParse(filtroCampi.tipo, out ilunghCampoBus);
                            string sDescErrore = string.Empty;
                            // Only the field name is recorded on a mismatch; the description in
                            // sDescErrore is not used.
                            if (!Utility.ClsUtilityCompareCampi.ConfrontaCampi(campoTabBase.Tipo, campoTabBase.Lunghezza, filtroCampi.descrizione, ilunghCampoBus, out sDescErrore))
                            {
                                campiTabellaAssociati1A1ConDiscordanza += t.CampoOggettoBus + Environment.NewLine;
                            }
                        }
                    }
                    // Each section starts with a newline, so a non-empty strErrori starts with a
                    // blank line. The order is: linked to several fields, not linked, not in the
                    // object, then type or length mismatch.
                    if (!string.IsNullOrEmpty(campiOggettoAssociatiPiuCampi))
                    {
                        strErrori += Environment.NewLine + "I seguenti campi dell'oggetto " + codBusOggetto + " sono stati associati a più campi della tabella di base:" + Environment.NewLine + campiOggettoAssociatiPiuCampi;
                    }
                    if (!string.IsNullOrEmpty(campiOggettoNonAssociati))
                    {
                        strErrori += Environment.NewLine + "I seguenti campi dell'oggetto " + codBusOggetto + " non sono stati associati a nessun campo della tabella di base:" + Environment.NewLine + campiOggettoNonAssociati;
                    }
                    if (!string.IsNullOrEmpty(campiTabellaAssociatiAdOggettoDiversoDaIndicato))
                    {
                        strErrori += Environment.NewLine + "I seguenti campi sono stati associati ai campi della tabella di base ma non fanno parte dell'oggetto " + codBusOggetto + Environment.NewLine + 
                            campiTabellaAssociatiAdOggettoDiversoDaIndicato;
                    }
                    if (!string.IsNullOrEmpty(campiTabellaAssociati1A1ConDiscordanza))
                    {
                        strErrori += Environment.NewLine + "I seguenti campi sono discordi nel tipo e/o lunghezza rispetto al campo della tabella di base a cui sono associati " + Environment.NewLine +
                            campiTabellaAssociati1A1ConDiscordanza;
                    }

                    // Any non-empty section makes the whole check fail.
                    if (!string.IsNullOrEmpty(strErrori))
                        return false;

                }


            }
            // Reached when the table exists and either no object is linked and no field has a
            // link, or every check on the object's fields passed.
            return true;
        }


    }


}
