/*
 * Maps one row of the prinot table to an entity and carries the SQL that reads and writes that
 * row. Each column has a private nullable field behind a public property. Date columns also get a
 * string view ending in _Str, and most numeric and date columns get a read-only non-nullable view
 * starting with NN_. Reads run a SqlCommand through GetByDataReader, which builds one entity per
 * row with GetByReaderRow and marks it as not new. Writes bind every field through AddParameters
 * after Verifica has checked string lengths. Save chooses INSERT or UPDATE from IsNew, and UPDATE
 * and DELETE find the row by codditt, pn_datreg, pn_numreg and pn_riga.
 */
namespace DB {
    using System;
    using System.Data.SqlClient;
    using System.Data;
    using System.Globalization;
    
    /// <summary>
    /// Classe di tipo entity per la tabella prinot
    /// </summary>
    public class prinot : EntityGeneric
    {
        /// <summary>
        /// Codice ditta.  
        /// Campo obbligatorio  
        /// </summary>
        private string _codditt;

        /// <summary>
        /// Data.  
        /// </summary>
        private Nullable<DateTime> _pn_datreg;

        /// <summary>
        /// Numero.  
        /// </summary>
        private Nullable<Int32> _pn_numreg;

        /// <summary>
        /// Riga.  
        /// </summary>
        private Nullable<Int32> _pn_riga;

        /// <summary>
        /// Conto.  
        /// </summary>
        private Nullable<Int32> _pn_conto;

        /// <summary>
        /// Causale.  
        /// </summary>
        private Nullable<Int16> _pn_causale;

        /// <summary>
        /// Partite S/N.  
        /// </summary>
        private string _pn_partite;

        /// <summary>
        /// Dare/avere.  
        /// </summary>
        private string _pn_darave;

        /// <summary>
        /// Importo.  
        /// </summary>
        private Nullable<Decimal> _pn_importo;

        /// <summary>
        /// Dare.  
        /// </summary>
        private Nullable<Decimal> _pn_dare;

        /// <summary>
        /// Avere.  
        /// </summary>
        private Nullable<Decimal> _pn_avere;

        /// <summary>
        /// Data doc..  
        /// </summary>
        private Nullable<DateTime> _pn_datdoc;

        /// <summary>
        /// Alfa doc..  
        /// </summary>
        private string _pn_alfdoc;

        /// <summary>
        /// Num. doc..  
        /// </summary>
        private Nullable<Int32> _pn_numdoc;

        /// <summary>
        /// Anno num..  
        /// </summary>
        private Nullable<Int16> _pn_annpar;

        /// <summary>
        /// Alfa par..  
        /// </summary>
        private string _pn_alfpar;

        /// <summary>
        /// Num. par..  
        /// </summary>
        private Nullable<Int32> _pn_numpar;

        /// <summary>
        /// Descrizione.  
        /// </summary>
        private string _pn_descr;

        /// <summary>
        /// Scadenze S/N.  
        /// </summary>
        private string _pn_scadenz;

        /// <summary>
        /// Numero ante estinzione.  
        /// </summary>
        private Nullable<Int16> _pn_escomp;

        /// <summary>
        /// Riga mov.contrapposizioni.  
        /// </summary>
        private Nullable<Int32> _pn_controp;

        /// <summary>
        /// LG documento S/N.  
        /// </summary>
        private string _pn_fllg;

        /// <summary>
        /// Movimento RI S/N.  
        /// </summary>
        private string _pn_flri;

        /// <summary>
        /// Riga mov.STP-STF-STT-STG.  
        /// </summary>
        private string _pn_flst;

        /// <summary>
        /// Conto controp. IVA.  
        /// </summary>
        private Nullable<Int32> _pn_contocf;

        /// <summary>
        /// Tipo regiestro IVA.  
        /// </summary>
        private string _pn_tregiva;

        /// <summary>
        /// Numero regiestro IVA.  
        /// </summary>
        private Nullable<Int16> _pn_nregiva;

        /// <summary>
        /// Codice IVA.  
        /// </summary>
        private Nullable<Int16> _pn_codiva;

        /// <summary>
        /// Aliquota.  
        /// </summary>
        private Nullable<Decimal> _pn_aliqiva;

        /// <summary>
        /// Indetraibilità.  
        /// </summary>
        private Nullable<Decimal> _pn_indetr;

        /// <summary>
        /// Num..  
        /// </summary>
        private Nullable<Int32> _pn_numpro;

        /// <summary>
        /// Imponibile.  
        /// </summary>
        private Nullable<Decimal> _pn_imponib;

        /// <summary>
        /// Imponibile in val..  
        /// </summary>
        private Nullable<Decimal> _pn_imponibval;

        /// <summary>
        /// Tipo registro IVA reverse-charge.  
        /// </summary>
        private string _pn_tipacq;

        /// <summary>
        /// Cod.valuta.  
        /// </summary>
        private Nullable<Int16> _pn_codvalu;

        /// <summary>
        /// Importo in val..  
        /// </summary>
        private Nullable<Decimal> _pn_impval;

        /// <summary>
        /// Dare in val..  
        /// </summary>
        private Nullable<Decimal> _pn_dareval;

        /// <summary>
        /// Avere in val..  
        /// </summary>
        private Nullable<Decimal> _pn_avereval;

        /// <summary>
        /// Codice C.d.c..  
        /// </summary>
        private Nullable<Int32> _pn_codccos;

        /// <summary>
        /// Uc ult.descr.  
        /// </summary>
        private string _pn_ultdesc;

        /// <summary>
        /// Cambio.  
        /// </summary>
        private Nullable<Decimal> _pn_cambio;

        /// <summary>
        /// Integr..  
        /// </summary>
        private string _pn_integr;

        /// <summary>
        /// Data comp. IVA.  
        /// </summary>
        private Nullable<DateTime> _pn_dtcomiva;

        /// <summary>
        /// Data valuta.  
        /// </summary>
        private Nullable<DateTime> _pn_dtvaluta;

        /// <summary>
        /// Data inizio competenza.  
        /// </summary>
        private Nullable<DateTime> _pn_datini;

        /// <summary>
        /// Data fine competenza.  
        /// </summary>
        private Nullable<DateTime> _pn_datfin;

        /// <summary>
        /// Data aggiornamento.  
        /// </summary>
        private Nullable<DateTime> _pn_ultagg;

        /// <summary>
        /// Op. aggiorn..  
        /// </summary>
        private string _pn_opnome;

        /// <summary>
        /// Spunta C/F S/N.  
        /// </summary>
        private string _pn_spunta;

        /// <summary>
        /// Chiuso ByC/B S/N.  
        /// </summary>
        private string _pn_chiusecb;

        /// <summary>
        /// Data comp. plafond.  
        /// </summary>
        private Nullable<DateTime> _pn_dtcomplaf;

        /// <summary>
        /// Num.riga figli.  
        /// </summary>
        private Nullable<Int16> _pn_csriga;

        /// <summary>
        /// S/N mov incompleto.  
        /// </summary>
        private string _pn_movincp;

        /// <summary>
        /// S/N mov.da ricont..  
        /// </summary>
        private string _pn_movcron;

        /// <summary>
        /// S/N mov. da ricont.apertura.  
        /// </summary>
        private string _pn_descauc;

        /// <summary>
        /// Causale SdA.  
        /// </summary>
        private Nullable<Int16> _pn_codstsa;

        /// <summary>
        /// Tipo agricolo.  
        /// </summary>
        private Nullable<Int16> _pn_codagr;

        /// <summary>
        /// Tipo modello.  
        /// </summary>
        private string _pn_flcee;

        /// <summary>
        /// CC-IS.  
        /// </summary>
        private string _pn_flrsm1;

        /// <summary>
        /// IC-OC.  
        /// </summary>
        private string _pn_flrsm2;

        /// <summary>
        /// S/N riveniente dall autofattura.  
        /// </summary>
        private string _pn_rivend;

        /// <summary>
        /// S/N accettaz. tramite fatt. mista.  
        /// </summary>
        private string _pn_mista;

        /// <summary>
        /// Tipo intra.  
        /// </summary>
        private Nullable<Int16> _pn_codforf;

        /// <summary>
        /// Codice Top Agricola.  
        /// </summary>
        private Nullable<Int16> _pn_topagr;

        /// <summary>
        /// Conto def.VF.  
        /// </summary>
        private Nullable<Int32> _pn_contodef;

        /// <summary>
        /// Alfa protocollo.  
        /// </summary>
        private string _pn_alfpro;

        /// <summary>
        /// Tipo Mov.SdA reverse.  
        /// </summary>
        private Nullable<Int16> _pn_tipmovr;

        /// <summary>
        /// Tipo Mov.SdA corr..  
        /// </summary>
        private Nullable<Int16> _pn_tipmovc;

        /// <summary>
        /// Data primanota reverse.  
        /// </summary>
        private Nullable<DateTime> _pn_ieddatregr;

        /// <summary>
        /// Numero primanota reverse.  
        /// </summary>
        private Nullable<Int32> _pn_iednumregr;

        /// <summary>
        /// Riga primanota reverse.  
        /// </summary>
        private Nullable<Int32> _pn_iedrigaregr;

        /// <summary>
        /// Riga IVA.  
        /// </summary>
        private Nullable<Int32> _pn_rigaiva;
                
        /// <summary>
        /// Struttura che definisce tutti i nomi dei campi di prinot
        /// </summary>
        public struct Columns
        {
            /// <summary>
            /// codditt. Codice ditta. Campo obbligatorio
            /// </summary>
            public const string codditt = "codditt";
        
            /// <summary>
            /// pn_datreg. Data
            /// </summary>
            public const string pn_datreg = "pn_datreg";
        
            /// <summary>
            /// pn_numreg. Numero
            /// </summary>
            public const string pn_numreg = "pn_numreg";
        
            /// <summary>
            /// pn_riga. Riga
            /// </summary>
            public const string pn_riga = "pn_riga";
        
            /// <summary>
            /// pn_conto. Conto
            /// </summary>
            public const string pn_conto = "pn_conto";
        
            /// <summary>
            /// pn_causale. Causale
            /// </summary>
            public const string pn_causale = "pn_causale";
        
            /// <summary>
            /// pn_partite. Partite S/N
            /// </summary>
            public const string pn_partite = "pn_partite";
        
            /// <summary>
            /// pn_darave. Dare/avere
            /// </summary>
            public const string pn_darave = "pn_darave";
        
            /// <summary>
            /// pn_importo. Importo
            /// </summary>
            public const string pn_importo = "pn_importo";
        
            /// <summary>
            /// pn_dare. Dare
            /// </summary>
            public const string pn_dare = "pn_dare";
        
            /// <summary>
            /// pn_avere. Avere
            /// </summary>
            public const string pn_avere = "pn_avere";
        
            /// <summary>
            /// pn_datdoc. Data doc.
            /// </summary>
            public const string pn_datdoc = "pn_datdoc";
        
            /// <summary>
            /// pn_alfdoc. Alfa doc.
            /// </summary>
            public const string pn_alfdoc = "pn_alfdoc";
        
            /// <summary>
            /// pn_numdoc. Num. doc.
            /// </summary>
            public const string pn_numdoc = "pn_numdoc";
        
            /// <summary>
            /// pn_annpar. Anno num.
            /// </summary>
            public const string pn_annpar = "pn_annpar";
        
            /// <summary>
            /// pn_alfpar. Alfa par.
            /// </summary>
            public const string pn_alfpar = "pn_alfpar";
        
            /// <summary>
            /// pn_numpar. Num. par.
            /// </summary>
            public const string pn_numpar = "pn_numpar";
        
            /// <summary>
            /// pn_descr. Descrizione
            /// </summary>
            public const string pn_descr = "pn_descr";
        
            /// <summary>
            /// pn_scadenz. Scadenze S/N
            /// </summary>
            public const string pn_scadenz = "pn_scadenz";
        
            /// <summary>
            /// pn_escomp. Numero ante estinzione
            /// </summary>
            public const string pn_escomp = "pn_escomp";
        
            /// <summary>
            /// pn_controp. Riga mov.contrapposizioni
            /// </summary>
            public const string pn_controp = "pn_controp";
        
            /// <summary>
            /// pn_fllg. LG documento S/N
            /// </summary>
            public const string pn_fllg = "pn_fllg";
        
            /// <summary>
            /// pn_flri. Movimento RI S/N
            /// </summary>
            public const string pn_flri = "pn_flri";
        
            /// <summary>
            /// pn_flst. Riga mov.STP-STF-STT-STG
            /// </summary>
            public const string pn_flst = "pn_flst";
        
            /// <summary>
            /// pn_contocf. Conto controp. IVA
            /// </summary>
            public const string pn_contocf = "pn_contocf";
        
            /// <summary>
            /// pn_tregiva. Tipo regiestro IVA
            /// </summary>
            public const string pn_tregiva = "pn_tregiva";
        
            /// <summary>
            /// pn_nregiva. Numero regiestro IVA
            /// </summary>
            public const string pn_nregiva = "pn_nregiva";
        
            /// <summary>
            /// pn_codiva. Codice IVA
            /// </summary>
            public const string pn_codiva = "pn_codiva";
        
            /// <summary>
            /// pn_aliqiva. Aliquota
            /// </summary>
            public const string pn_aliqiva = "pn_aliqiva";
        
            /// <summary>
            /// pn_indetr. Indetraibilità
            /// </summary>
            public const string pn_indetr = "pn_indetr";
        
            /// <summary>
            /// pn_numpro. Num.
            /// </summary>
            public const string pn_numpro = "pn_numpro";
        
            /// <summary>
            /// pn_imponib. Imponibile
            /// </summary>
            public const string pn_imponib = "pn_imponib";
        
            /// <summary>
            /// pn_imponibval. Imponibile in val.
            /// </summary>
            public const string pn_imponibval = "pn_imponibval";
        
            /// <summary>
            /// pn_tipacq. Tipo registro IVA reverse-charge
            /// </summary>
            public const string pn_tipacq = "pn_tipacq";
        
            /// <summary>
            /// pn_codvalu. Cod.valuta
            /// </summary>
            public const string pn_codvalu = "pn_codvalu";
        
            /// <summary>
            /// pn_impval. Importo in val.
            /// </summary>
            public const string pn_impval = "pn_impval";
        
            /// <summary>
            /// pn_dareval. Dare in val.
            /// </summary>
            public const string pn_dareval = "pn_dareval";
        
            /// <summary>
            /// pn_avereval. Avere in val.
            /// </summary>
            public const string pn_avereval = "pn_avereval";
        
            /// <summary>
            /// pn_codccos. Codice C.d.c.
            /// </summary>
            public const string pn_codccos = "pn_codccos";
        
            /// <summary>
            /// pn_ultdesc. Uc ult.descr.
            /// </summary>
            public const string pn_ultdesc = "pn_ultdesc";
        
            /// <summary>
            /// pn_cambio. Cambio
            /// </summary>
            public const string pn_cambio = "pn_cambio";
        
            /// <summary>
            /// pn_integr. Integr.
            /// </summary>
            public const string pn_integr = "pn_integr";
        
            /// <summary>
            /// pn_dtcomiva. Data comp. IVA
            /// </summary>
            public const string pn_dtcomiva = "pn_dtcomiva";
        
            /// <summary>
            /// pn_dtvaluta. Data valuta
            /// </summary>
            public const string pn_dtvaluta = "pn_dtvaluta";
        
            /// <summary>
            /// pn_datini. Data inizio competenza
            /// </summary>
            public const string pn_datini = "pn_datini";
        
            /// <summary>
            /// pn_datfin. Data fine competenza
            /// </summary>
            public const string pn_datfin = "pn_datfin";
        
            /// <summary>
            /// pn_ultagg. Data aggiornamento
            /// </summary>
            public const string pn_ultagg = "pn_ultagg";
        
            /// <summary>
            /// pn_opnome. Op. aggiorn.
            /// </summary>
            public const string pn_opnome = "pn_opnome";
        
            /// <summary>
            /// pn_spunta. Spunta C/F S/N
            /// </summary>
            public const string pn_spunta = "pn_spunta";
        
            /// <summary>
            /// pn_chiusecb. Chiuso ByC/B S/N
            /// </summary>
            public const string pn_chiusecb = "pn_chiusecb";
        
            /// <summary>
            /// pn_dtcomplaf. Data comp. plafond
            /// </summary>
            public const string pn_dtcomplaf = "pn_dtcomplaf";
        
            /// <summary>
            /// pn_csriga. Num.riga figli
            /// </summary>
            public const string pn_csriga = "pn_csriga";
        
            /// <summary>
            /// pn_movincp. S/N mov incompleto
            /// </summary>
            public const string pn_movincp = "pn_movincp";
        
            /// <summary>
            /// pn_movcron. S/N mov.da ricont.
            /// </summary>
            public const string pn_movcron = "pn_movcron";
        
            /// <summary>
            /// pn_descauc. S/N mov. da ricont.apertura
            /// </summary>
            public const string pn_descauc = "pn_descauc";
        
            /// <summary>
            /// pn_codstsa. Causale SdA
            /// </summary>
            public const string pn_codstsa = "pn_codstsa";
        
            /// <summary>
            /// pn_codagr. Tipo agricolo
            /// </summary>
            public const string pn_codagr = "pn_codagr";
        
            /// <summary>
            /// pn_flcee. Tipo modello
            /// </summary>
            public const string pn_flcee = "pn_flcee";
        
            /// <summary>
            /// pn_flrsm1. CC-IS
            /// </summary>
            public const string pn_flrsm1 = "pn_flrsm1";
        
            /// <summary>
            /// pn_flrsm2. IC-OC
            /// </summary>
            public const string pn_flrsm2 = "pn_flrsm2";
        
            /// <summary>
            /// pn_rivend. S/N riveniente dall autofattura
            /// </summary>
            public const string pn_rivend = "pn_rivend";
        
            /// <summary>
            /// pn_mista. S/N accettaz. tramite fatt. mista
            /// </summary>
            public const string pn_mista = "pn_mista";
        
            /// <summary>
            /// pn_codforf. Tipo intra
            /// </summary>
            public const string pn_codforf = "pn_codforf";
        
            /// <summary>
            /// pn_topagr. Codice Top Agricola
            /// </summary>
            public const string pn_topagr = "pn_topagr";
        
            /// <summary>
            /// pn_contodef. Conto def.VF
            /// </summary>
            public const string pn_contodef = "pn_contodef";
        
            /// <summary>
            /// pn_alfpro. Alfa protocollo
            /// </summary>
            public const string pn_alfpro = "pn_alfpro";
        
            /// <summary>
            /// pn_tipmovr. Tipo Mov.SdA reverse
            /// </summary>
            public const string pn_tipmovr = "pn_tipmovr";
        
            /// <summary>
            /// pn_tipmovc. Tipo Mov.SdA corr.
            /// </summary>
            public const string pn_tipmovc = "pn_tipmovc";
        
            /// <summary>
            /// pn_ieddatregr. Data primanota reverse
            /// </summary>
            public const string pn_ieddatregr = "pn_ieddatregr";
        
            /// <summary>
            /// pn_iednumregr. Numero primanota reverse
            /// </summary>
            public const string pn_iednumregr = "pn_iednumregr";
        
            /// <summary>
            /// pn_iedrigaregr. Riga primanota reverse
            /// </summary>
            public const string pn_iedrigaregr = "pn_iedrigaregr";
        
            /// <summary>
            /// pn_rigaiva. Riga IVA
            /// </summary>
            public const string pn_rigaiva = "pn_rigaiva";
        
        }
        
        /// <summary>
        /// Struttura che definisce tutti i nomi dei campi di tip _str di prinot
        /// </summary>
        public struct ColumnsFix
        {
        
            /// <summary>
            /// pn_datreg_Str. Data
            /// </summary>
            public const string pn_datreg_Str = "pn_datreg_Str";
        
            /// <summary>
            /// pn_datdoc_Str. Data doc.
            /// </summary>
            public const string pn_datdoc_Str = "pn_datdoc_Str";
        
            /// <summary>
            /// pn_dtcomiva_Str. Data comp. IVA
            /// </summary>
            public const string pn_dtcomiva_Str = "pn_dtcomiva_Str";
        
            /// <summary>
            /// pn_dtvaluta_Str. Data valuta
            /// </summary>
            public const string pn_dtvaluta_Str = "pn_dtvaluta_Str";
        
            /// <summary>
            /// pn_datini_Str. Data inizio competenza
            /// </summary>
            public const string pn_datini_Str = "pn_datini_Str";
        
            /// <summary>
            /// pn_datfin_Str. Data fine competenza
            /// </summary>
            public const string pn_datfin_Str = "pn_datfin_Str";
        
            /// <summary>
            /// pn_ultagg_Str. Data aggiornamento
            /// </summary>
            public const string pn_ultagg_Str = "pn_ultagg_Str";
        
            /// <summary>
            /// pn_dtcomplaf_Str. Data comp. plafond
            /// </summary>
            public const string pn_dtcomplaf_Str = "pn_dtcomplaf_Str";
        
            /// <summary>
            /// pn_ieddatregr_Str. Data primanota reverse
            /// </summary>
            public const string pn_ieddatregr_Str = "pn_ieddatregr_Str";
        
        }
        
        #region Proprieta & Indexer
        
        /// <summary>
        /// Codice ditta.  
        /// Campo obbligatorio  
        /// </summary>
        public string codditt
        {
            // Holds the company code, the first of the four columns, with pn_datreg, pn_numreg and
            // pn_riga, that Update, Delete and both GetByPk overloads match on. The constructor
            // leaves it null. Verifica rejects values longer than 12 characters. A null value is
            // sent as DBNull, and an empty string is sent as it is.
            get { return this._codditt; }
            set
            {
                // No check runs on assignment. Length limits are enforced only when
                // GetInsertCommand or GetUpdateCommand builds a command, so an over-long code can
                // sit in the entity until one of those is called.
                this._codditt = value;
            }
        }
        
        /// <summary>
        /// Data.  
        /// </summary>
        public Nullable<DateTime> pn_datreg
        {
            // Second key column, left null by the constructor. With null here, the UPDATE and
            // DELETE WHERE clause compares pn_datreg with NULL, which matches no row under
            // standard ANSI_NULLS behaviour.
            get { return this._pn_datreg; }
            set
            {
                // This is the same field that pn_datreg_Str reads and writes, so a change through
                // either property shows in the other.
                this._pn_datreg = value;
            }
        }
        
        /// <summary>
        /// Data in formato stringa
        /// </summary>
        public string pn_datreg_Str
        {
            // The text is produced by TnetConvert.ToDataString from the nullable field on every
            // read. Nothing is cached, so it always reflects the current value of pn_datreg.
            get { return TnetConvert.ToDataString(this._pn_datreg); }
            set
            {
                // Replaces the date with whatever TnetConvert.ToDatetimeOrNull returns for the
                // text, overwriting any value set through pn_datreg. The name appears in
                // ColumnsFix rather than Columns because no table column has this name, and
                // AddParameters and GetByReaderRow never touch it.
                this._pn_datreg = TnetConvert.ToDatetimeOrNull(value);
            }
        }

        /// <summary>
        /// Numero.  
        /// </summary>
        public Nullable<Int32> pn_numreg
        {
            // Third key column, left null by the constructor. GetSerieRegistroPrimaNota,
            // GetClientiFornitori and the other registration-level queries filter on company, date
            // and this number but not on pn_riga. They therefore cover every row of one
            // registration.
            get { return this._pn_numreg; }
            set
            {
                this._pn_numreg = value;
            }
        }
        
        /// <summary>
        /// Riga.  
        /// </summary>
        public Nullable<Int32> pn_riga
        {
            // Fourth key column, the row inside one registration. PrinotGetPrimaRiga picks the row
            // with the smallest pn_riga of a registration, so the numbering order decides which
            // row counts as first.
            get { return this._pn_riga; }
            set
            {
                this._pn_riga = value;
            }
        }
        
        /// <summary>
        /// Conto.  
        /// </summary>
        public Nullable<Int32> pn_conto
        {
            // Defaults to 0. GetClientiFornitori and GetStructTablePrimaNota join it to
            // anagra.an_conto within the same codditt, keeping only rows whose anagra record has
            // an_tipo C or F.
            get { return this._pn_conto; }
            set
            {
                this._pn_conto = value;
            }
        }
        
        /// <summary>
        /// Causale.  
        /// </summary>
        public Nullable<Int16> pn_causale
        {
            // Sent as SmallInt and defaulting to 0. A stored value outside the Int16 range makes
            // Convert.ToInt16 in GetByReaderRow throw OverflowException, which GetByDataReader
            // rethrows wrapped.
            get { return this._pn_causale; }
            set
            {
                this._pn_causale = value;
            }
        }
        
        /// <summary>
        /// Partite S/N.  
        /// </summary>
        public string pn_partite
        {
            // One-character flag defaulting to "N". Verifica throws if it holds more than one
            // character, so a value such as "NO" fails as soon as an insert or update command is
            // built.
            get { return this._pn_partite; }
            set
            {
                this._pn_partite = value;
            }
        }
        
        /// <summary>
        /// Dare/avere.  
        /// </summary>
        public string pn_darave
        {
            // Defaults to "D" in the constructor. Verifica and GetLength both cap it at one
            // character.
            get { return this._pn_darave; }
            set
            {
                this._pn_darave = value;
            }
        }
        
        /// <summary>
        /// Importo.  
        /// </summary>
        public Nullable<Decimal> pn_importo
        {
            // Defaults to 0 and is bound as SqlDbType.Decimal. NN_pn_importo gives the same value
            // with null read as 0.
            get { return this._pn_importo; }
            set
            {
                this._pn_importo = value;
            }
        }
        
        /// <summary>
        /// Dare.  
        /// </summary>
        public Nullable<Decimal> pn_dare
        {
            get { return this._pn_dare; }
            set
            {
                this._pn_dare = value;
            }
        }
        
        /// <summary>
        /// Avere.  
        /// </summary>
        public Nullable<Decimal> pn_avere
        {
            get { return this._pn_avere; }
            set
            {
                this._pn_avere = value;
            }
        }
        
        /// <summary>
        /// Data doc..  
        /// </summary>
        public Nullable<DateTime> pn_datdoc
        {
            // Unlike the date columns the constructor sets to 1 January 1900, this one starts
            // null. A new entity therefore sends DBNull for it unless a caller assigns a date.
            get { return this._pn_datdoc; }
            set
            {
                this._pn_datdoc = value;
            }
        }
        
        /// <summary>
        /// Data doc. in formato stringa
        /// </summary>
        public string pn_datdoc_Str
        {
            // Text view over the same field as pn_datdoc, rebuilt by TnetConvert.ToDataString on
            // each read.
            get { return TnetConvert.ToDataString(this._pn_datdoc); }
            set
            {
                // Overwrites pn_datdoc with the result of TnetConvert.ToDatetimeOrNull; the last
                // write through either property wins.
                this._pn_datdoc = TnetConvert.ToDatetimeOrNull(value);
            }
        }

        /// <summary>
        /// Alfa doc..  
        /// </summary>
        public string pn_alfdoc
        {
            // Defaults to a single space rather than null or empty. Verifica allows one character,
            // so that space already fills the permitted length.
            get { return this._pn_alfdoc; }
            set
            {
                this._pn_alfdoc = value;
            }
        }
        
        /// <summary>
        /// Num. doc..  
        /// </summary>
        public Nullable<Int32> pn_numdoc
        {
            get { return this._pn_numdoc; }
            set
            {
                this._pn_numdoc = value;
            }
        }
        
        /// <summary>
        /// Anno num..  
        /// </summary>
        public Nullable<Int16> pn_annpar
        {
            get { return this._pn_annpar; }
            set
            {
                this._pn_annpar = value;
            }
        }
        
        /// <summary>
        /// Alfa par..  
        /// </summary>
        public string pn_alfpar
        {
            get { return this._pn_alfpar; }
            set
            {
                this._pn_alfpar = value;
            }
        }
        
        /// <summary>
        /// Num. par..  
        /// </summary>
        public Nullable<Int32> pn_numpar
        {
            get { return this._pn_numpar; }
            set
            {
                this._pn_numpar = value;
            }
        }
        
        /// <summary>
        /// Descrizione.  
        /// </summary>
        public string pn_descr
        {
            // Free text and the longest string Verifica checks, at 255 characters. The constructor
            // does not set it, so it stays null and is sent as DBNull unless assigned.
            get { return this._pn_descr; }
            set
            {
                this._pn_descr = value;
            }
        }
        
        /// <summary>
        /// Scadenze S/N.  
        /// </summary>
        public string pn_scadenz
        {
            get { return this._pn_scadenz; }
            set
            {
                this._pn_scadenz = value;
            }
        }
        
        /// <summary>
        /// Numero ante estinzione.  
        /// </summary>
        public Nullable<Int16> pn_escomp
        {
            get { return this._pn_escomp; }
            set
            {
                this._pn_escomp = value;
            }
        }
        
        /// <summary>
        /// Riga mov.contrapposizioni.  
        /// </summary>
        public Nullable<Int32> pn_controp
        {
            get { return this._pn_controp; }
            set
            {
                this._pn_controp = value;
            }
        }
        
        /// <summary>
        /// LG documento S/N.  
        /// </summary>
        public string pn_fllg
        {
            get { return this._pn_fllg; }
            set
            {
                this._pn_fllg = value;
            }
        }
        
        /// <summary>
        /// Movimento RI S/N.  
        /// </summary>
        public string pn_flri
        {
            get { return this._pn_flri; }
            set
            {
                this._pn_flri = value;
            }
        }
        
        /// <summary>
        /// Riga mov.STP-STF-STT-STG.  
        /// </summary>
        public string pn_flst
        {
            get { return this._pn_flst; }
            set
            {
                this._pn_flst = value;
            }
        }
        
        /// <summary>
        /// Conto controp. IVA.  
        /// </summary>
        public Nullable<Int32> pn_contocf
        {
            get { return this._pn_contocf; }
            set
            {
                this._pn_contocf = value;
            }
        }
        
        /// <summary>
        /// Tipo regiestro IVA.  
        /// </summary>
        public string pn_tregiva
        {
            // Returned together with pn_nregiva and pn_alfpro by GetSerieRegistroPrimaNota, one
            // DISTINCT triple per combination. Its single-space default matters to the blank
            // filter in GetStructTablePrimaNotaLinkDiff.
            get { return this._pn_tregiva; }
            set
            {
                this._pn_tregiva = value;
            }
        }
        
        /// <summary>
        /// Numero regiestro IVA.  
        /// </summary>
        public Nullable<Int16> pn_nregiva
        {
            // Sent as SmallInt and defaulting to 0, so a new entity stores 0 rather than NULL here
            // unless changed.
            get { return this._pn_nregiva; }
            set
            {
                this._pn_nregiva = value;
            }
        }
        
        /// <summary>
        /// Codice IVA.  
        /// </summary>
        public Nullable<Int16> pn_codiva
        {
            get { return this._pn_codiva; }
            set
            {
                this._pn_codiva = value;
            }
        }
        
        /// <summary>
        /// Aliquota.  
        /// </summary>
        public Nullable<Decimal> pn_aliqiva
        {
            // Held as Decimal in memory and read through Convert.ToDecimal. On write it is bound
            // as Float by AddParameters.
            get { return this._pn_aliqiva; }
            set
            {
                this._pn_aliqiva = value;
            }
        }
        
        /// <summary>
        /// Indetraibilità.  
        /// </summary>
        public Nullable<Decimal> pn_indetr
        {
            get { return this._pn_indetr; }
            set
            {
                this._pn_indetr = value;
            }
        }
        
        /// <summary>
        /// Num..  
        /// </summary>
        public Nullable<Int32> pn_numpro
        {
            get { return this._pn_numpro; }
            set
            {
                this._pn_numpro = value;
            }
        }
        
        /// <summary>
        /// Imponibile.  
        /// </summary>
        public Nullable<Decimal> pn_imponib
        {
            get { return this._pn_imponib; }
            set
            {
                this._pn_imponib = value;
            }
        }
        
        /// <summary>
        /// Imponibile in val..  
        /// </summary>
        public Nullable<Decimal> pn_imponibval
        {
            get { return this._pn_imponibval; }
            set
            {
                this._pn_imponibval = value;
            }
        }
        
        /// <summary>
        /// Tipo registro IVA reverse-charge.  
        /// </summary>
        public string pn_tipacq
        {
            // Allows up to four characters, the only field Verifica caps at 4. The constructor
            // leaves it null.
            get { return this._pn_tipacq; }
            set
            {
                this._pn_tipacq = value;
            }
        }
        
        /// <summary>
        /// Cod.valuta.  
        /// </summary>
        public Nullable<Int16> pn_codvalu
        {
            get { return this._pn_codvalu; }
            set
            {
                this._pn_codvalu = value;
            }
        }
        
        /// <summary>
        /// Importo in val..  
        /// </summary>
        public Nullable<Decimal> pn_impval
        {
            get { return this._pn_impval; }
            set
            {
                this._pn_impval = value;
            }
        }
        
        /// <summary>
        /// Dare in val..  
        /// </summary>
        public Nullable<Decimal> pn_dareval
        {
            get { return this._pn_dareval; }
            set
            {
                this._pn_dareval = value;
            }
        }
        
        /// <summary>
        /// Avere in val..  
        /// </summary>
        public Nullable<Decimal> pn_avereval
        {
            get { return this._pn_avereval; }
            set
            {
                this._pn_avereval = value;
            }
        }
        
        /// <summary>
        /// Codice C.d.c..  
        /// </summary>
        public Nullable<Int32> pn_codccos
        {
            get { return this._pn_codccos; }
            set
            {
                this._pn_codccos = value;
            }
        }
        
        /// <summary>
        /// Uc ult.descr.  
        /// </summary>
        public string pn_ultdesc
        {
            get { return this._pn_ultdesc; }
            set
            {
                this._pn_ultdesc = value;
            }
        }
        
        /// <summary>
        /// Cambio.  
        /// </summary>
        public Nullable<Decimal> pn_cambio
        {
            // Like pn_aliqiva, this Decimal field is bound as Float when written. NN_pn_cambio
            // reports null as 0, which cannot be told apart from a stored zero rate.
            get { return this._pn_cambio; }
            set
            {
                this._pn_cambio = value;
            }
        }
        
        /// <summary>
        /// Integr..  
        /// </summary>
        public string pn_integr
        {
            get { return this._pn_integr; }
            set
            {
                this._pn_integr = value;
            }
        }
        
        /// <summary>
        /// Data comp. IVA.  
        /// </summary>
        public Nullable<DateTime> pn_dtcomiva
        {
            get { return this._pn_dtcomiva; }
            set
            {
                this._pn_dtcomiva = value;
            }
        }
        
        /// <summary>
        /// Data comp. IVA in formato stringa
        /// </summary>
        public string pn_dtcomiva_Str
        {
            // Text view of pn_dtcomiva. A new entity starts at the 1900 default, so this shows
            // whatever ToDataString makes of that date rather than an empty value.
            get { return TnetConvert.ToDataString(this._pn_dtcomiva); }
            set
            {
                // Writes the shared pn_dtcomiva field; a result of null from the converter
                // replaces the 1900 default with null.
                this._pn_dtcomiva = TnetConvert.ToDatetimeOrNull(value);
            }
        }

        /// <summary>
        /// Data valuta.  
        /// </summary>
        public Nullable<DateTime> pn_dtvaluta
        {
            get { return this._pn_dtvaluta; }
            set
            {
                this._pn_dtvaluta = value;
            }
        }
        
        /// <summary>
        /// Data valuta in formato stringa
        /// </summary>
        public string pn_dtvaluta_Str
        {
            // Same string view pattern as pn_datreg_Str, over the value-date field.
            get { return TnetConvert.ToDataString(this._pn_dtvaluta); }
            set
            {
                this._pn_dtvaluta = TnetConvert.ToDatetimeOrNull(value);
            }
        }

        /// <summary>
        /// Data inizio competenza.  
        /// </summary>
        public Nullable<DateTime> pn_datini
        {
            get { return this._pn_datini; }
            set
            {
                this._pn_datini = value;
            }
        }
        
        /// <summary>
        /// Data inizio competenza in formato stringa
        /// </summary>
        public string pn_datini_Str
        {
            // Text view of the start of the period. Together with pn_datfin_Str it shares fields
            // with the DateTime properties, so both views stay in step.
            get { return TnetConvert.ToDataString(this._pn_datini); }
            set
            {
                this._pn_datini = TnetConvert.ToDatetimeOrNull(value);
            }
        }

        /// <summary>
        /// Data fine competenza.  
        /// </summary>
        public Nullable<DateTime> pn_datfin
        {
            get { return this._pn_datfin; }
            set
            {
                this._pn_datfin = value;
            }
        }
        
        /// <summary>
        /// Data fine competenza in formato stringa
        /// </summary>
        public string pn_datfin_Str
        {
            // Reads the end-of-period field with no check against pn_datini. Nothing here keeps
            // the end date from falling before the start date.
            get { return TnetConvert.ToDataString(this._pn_datfin); }
            set
            {
                this._pn_datfin = TnetConvert.ToDatetimeOrNull(value);
            }
        }

        /// <summary>
        /// Data aggiornamento.  
        /// </summary>
        public Nullable<DateTime> pn_ultagg
        {
            // Starts at 1 January 1900, like the other dates the constructor parses from
            // "01/01/1900". It is not refreshed automatically on Save, so callers set it
            // themselves.
            get { return this._pn_ultagg; }
            set
            {
                this._pn_ultagg = value;
            }
        }
        
        /// <summary>
        /// Data aggiornamento in formato stringa
        /// </summary>
        public string pn_ultagg_Str
        {
            // String view over pn_ultagg; writes through the setter below replace that same field.
            get { return TnetConvert.ToDataString(this._pn_ultagg); }
            set
            {
                this._pn_ultagg = TnetConvert.ToDatetimeOrNull(value);
            }
        }

        /// <summary>
        /// Op. aggiorn..  
        /// </summary>
        public string pn_opnome
        {
            // Capped at 20 characters by Verifica and GetLength, and defaulting to a single space.
            get { return this._pn_opnome; }
            set
            {
                this._pn_opnome = value;
            }
        }
        
        /// <summary>
        /// Spunta C/F S/N.  
        /// </summary>
        public string pn_spunta
        {
            // One-character flag defaulting to "N".
            get { return this._pn_spunta; }
            set
            {
                this._pn_spunta = value;
            }
        }
        
        /// <summary>
        /// Chiuso ByC/B S/N.  
        /// </summary>
        public string pn_chiusecb
        {
            get { return this._pn_chiusecb; }
            set
            {
                this._pn_chiusecb = value;
            }
        }
        
        /// <summary>
        /// Data comp. plafond.  
        /// </summary>
        public Nullable<DateTime> pn_dtcomplaf
        {
            get { return this._pn_dtcomplaf; }
            set
            {
                this._pn_dtcomplaf = value;
            }
        }
        
        /// <summary>
        /// Data comp. plafond in formato stringa
        /// </summary>
        public string pn_dtcomplaf_Str
        {
            // String view of pn_dtcomplaf, using the same converter pair as the other _Str
            // properties.
            get { return TnetConvert.ToDataString(this._pn_dtcomplaf); }
            set
            {
                this._pn_dtcomplaf = TnetConvert.ToDatetimeOrNull(value);
            }
        }

        /// <summary>
        /// Num.riga figli.  
        /// </summary>
        public Nullable<Int16> pn_csriga
        {
            get { return this._pn_csriga; }
            set
            {
                this._pn_csriga = value;
            }
        }
        
        /// <summary>
        /// S/N mov incompleto.  
        /// </summary>
        public string pn_movincp
        {
            // Defaults to the string "0", not "N" like most flags of this kind here. Verifica
            // still allows just one character.
            get { return this._pn_movincp; }
            set
            {
                this._pn_movincp = value;
            }
        }
        
        /// <summary>
        /// S/N mov.da ricont..  
        /// </summary>
        public string pn_movcron
        {
            get { return this._pn_movcron; }
            set
            {
                this._pn_movcron = value;
            }
        }
        
        /// <summary>
        /// S/N mov. da ricont.apertura.  
        /// </summary>
        public string pn_descauc
        {
            // Capped at 30 characters. It is one of the few strings the constructor never sets, so
            // it stays null on a new entity.
            get { return this._pn_descauc; }
            set
            {
                this._pn_descauc = value;
            }
        }
        
        /// <summary>
        /// Causale SdA.  
        /// </summary>
        public Nullable<Int16> pn_codstsa
        {
            get { return this._pn_codstsa; }
            set
            {
                this._pn_codstsa = value;
            }
        }
        
        /// <summary>
        /// Tipo agricolo.  
        /// </summary>
        public Nullable<Int16> pn_codagr
        {
            get { return this._pn_codagr; }
            set
            {
                this._pn_codagr = value;
            }
        }
        
        /// <summary>
        /// Tipo modello.  
        /// </summary>
        public string pn_flcee
        {
            // Defaults to "M". pn_flrsm1 starts at "O" and pn_flrsm2 at "N", and all three are
            // limited to one character.
            get { return this._pn_flcee; }
            set
            {
                this._pn_flcee = value;
            }
        }
        
        /// <summary>
        /// CC-IS.  
        /// </summary>
        public string pn_flrsm1
        {
            get { return this._pn_flrsm1; }
            set
            {
                this._pn_flrsm1 = value;
            }
        }
        
        /// <summary>
        /// IC-OC.  
        /// </summary>
        public string pn_flrsm2
        {
            get { return this._pn_flrsm2; }
            set
            {
                this._pn_flrsm2 = value;
            }
        }
        
        /// <summary>
        /// S/N riveniente dall autofattura.  
        /// </summary>
        public string pn_rivend
        {
            get { return this._pn_rivend; }
            set
            {
                this._pn_rivend = value;
            }
        }
        
        /// <summary>
        /// S/N accettaz. tramite fatt. mista.  
        /// </summary>
        public string pn_mista
        {
            get { return this._pn_mista; }
            set
            {
                this._pn_mista = value;
            }
        }
        
        /// <summary>
        /// Tipo intra.  
        /// </summary>
        public Nullable<Int16> pn_codforf
        {
            get { return this._pn_codforf; }
            set
            {
                this._pn_codforf = value;
            }
        }
        
        /// <summary>
        /// Codice Top Agricola.  
        /// </summary>
        public Nullable<Int16> pn_topagr
        {
            get { return this._pn_topagr; }
            set
            {
                this._pn_topagr = value;
            }
        }
        
        /// <summary>
        /// Conto def.VF.  
        /// </summary>
        public Nullable<Int32> pn_contodef
        {
            get { return this._pn_contodef; }
            set
            {
                this._pn_contodef = value;
            }
        }
        
        /// <summary>
        /// Alfa protocollo.  
        /// </summary>
        public string pn_alfpro
        {
            // Defaults to a single space and is limited to one character.
            // GetSerieRegistroPrimaNota returns it alongside the register type and number.
            get { return this._pn_alfpro; }
            set
            {
                this._pn_alfpro = value;
            }
        }
        
        /// <summary>
        /// Tipo Mov.SdA reverse.  
        /// </summary>
        public Nullable<Int16> pn_tipmovr
        {
            get { return this._pn_tipmovr; }
            set
            {
                this._pn_tipmovr = value;
            }
        }
        
        /// <summary>
        /// Tipo Mov.SdA corr..  
        /// </summary>
        public Nullable<Int16> pn_tipmovc
        {
            get { return this._pn_tipmovc; }
            set
            {
                this._pn_tipmovc = value;
            }
        }
        
        /// <summary>
        /// Data primanota reverse.  
        /// </summary>
        public Nullable<DateTime> pn_ieddatregr
        {
            // With pn_iednumregr and pn_iedrigaregr it forms a second date, number and row triple
            // beside the entity's own key. The constructor gives the two numbers 0 but leaves this
            // date null.
            get { return this._pn_ieddatregr; }
            set
            {
                this._pn_ieddatregr = value;
            }
        }
        
        /// <summary>
        /// Data primanota reverse in formato stringa
        /// </summary>
        public string pn_ieddatregr_Str
        {
            // String view of pn_ieddatregr. On a new entity it formats a null value, unlike the
            // other date views, which start from the 1900 default.
            get { return TnetConvert.ToDataString(this._pn_ieddatregr); }
            set
            {
                // Writes the shared field, so pn_ieddatregr and NN_pn_ieddatregr reflect the new
                // value at once.
                this._pn_ieddatregr = TnetConvert.ToDatetimeOrNull(value);
            }
        }

        /// <summary>
        /// Numero primanota reverse.  
        /// </summary>
        public Nullable<Int32> pn_iednumregr
        {
            get { return this._pn_iednumregr; }
            set
            {
                this._pn_iednumregr = value;
            }
        }
        
        /// <summary>
        /// Riga primanota reverse.  
        /// </summary>
        public Nullable<Int32> pn_iedrigaregr
        {
            get { return this._pn_iedrigaregr; }
            set
            {
                this._pn_iedrigaregr = value;
            }
        }
        
        /// <summary>
        /// Riga IVA.  
        /// </summary>
        public Nullable<Int32> pn_rigaiva
        {
            // Last column of the table. It is bound as Int and defaults to 0.
            get { return this._pn_rigaiva; }
            set
            {
                this._pn_rigaiva = value;
            }
        }
        
        /// <summary>
        /// Data.  
        /// Non Nullable
        /// </summary>
        public DateTime NN_pn_datreg
        {
            // The nullable field is boxed and passed to Convert.ToDateTime. If that conversion
            // throws, the getter returns 1 January 1900 instead. There is no setter, so writes go
            // through pn_datreg or pn_datreg_Str.
            get { try { return Convert.ToDateTime(this._pn_datreg); } catch { return new DateTime(1900,1,1); }}
        }
        
        /// <summary>
        /// Numero.  
        /// Non Nullable
        /// </summary>
        public int NN_pn_numreg
        {
            // Convert.ToInt32 receives the boxed field, and a null field arrives as a null object,
            // which that call turns into 0. Callers therefore get 0 both for a missing number and
            // for a stored zero.
            get { try { return Convert.ToInt32(this._pn_numreg); } catch { return 0; }}
        }
        
        /// <summary>
        /// Riga.  
        /// Non Nullable
        /// </summary>
        public int NN_pn_riga
        {
            // Same null-to-0 reading of the row number. Code that uses it to order or compare rows
            // treats an unset pn_riga as row 0.
            get { try { return Convert.ToInt32(this._pn_riga); } catch { return 0; }}
        }
        
        /// <summary>
        /// Conto.  
        /// Non Nullable
        /// </summary>
        public int NN_pn_conto
        {
            get { try { return Convert.ToInt32(this._pn_conto); } catch { return 0; }}
        }
        
        /// <summary>
        /// Causale.  
        /// Non Nullable
        /// </summary>
        public short NN_pn_causale
        {
            // Same pattern narrowed to short with Convert.ToInt16. The field is already Int16, so
            // the conversion cannot overflow, and null reads as 0.
            get { try { return Convert.ToInt16(this._pn_causale); } catch { return 0; }}
        }
        
        /// <summary>
        /// Importo.  
        /// Non Nullable
        /// </summary>
        public decimal NN_pn_importo
        {
            // Convert.ToDecimal of the boxed field turns null into 0, so totals over NN_pn_importo
            // treat missing amounts as zero. Example: values 10.50, null and 4 sum to 14.50.
            get { try { return Convert.ToDecimal(this._pn_importo); } catch { return 0; }}
        }
        
        /// <summary>
        /// Dare.  
        /// Non Nullable
        /// </summary>
        public decimal NN_pn_dare
        {
            // A null pn_dare reads as 0 here, while pn_dare itself still reports null.
            get { try { return Convert.ToDecimal(this._pn_dare); } catch { return 0; }}
        }
        
        /// <summary>
        /// Avere.  
        /// Non Nullable
        /// </summary>
        public decimal NN_pn_avere
        {
            get { try { return Convert.ToDecimal(this._pn_avere); } catch { return 0; }}
        }
        
        /// <summary>
        /// Data doc..  
        /// Non Nullable
        /// </summary>
        public DateTime NN_pn_datdoc
        {
            // Same date fallback as NN_pn_datreg. pn_datdoc starts null on a new entity, unlike
            // most other dates.
            get { try { return Convert.ToDateTime(this._pn_datdoc); } catch { return new DateTime(1900,1,1); }}
        }
        
        /// <summary>
        /// Num. doc..  
        /// Non Nullable
        /// </summary>
        public int NN_pn_numdoc
        {
            get { try { return Convert.ToInt32(this._pn_numdoc); } catch { return 0; }}
        }
        
        /// <summary>
        /// Anno num..  
        /// Non Nullable
        /// </summary>
        public short NN_pn_annpar
        {
            // Converts the Int16 year field with null read as 0, so a result of 0 can mean either
            // an unset field or a stored zero.
            get { try { return Convert.ToInt16(this._pn_annpar); } catch { return 0; }}
        }
        
        /// <summary>
        /// Num. par..  
        /// Non Nullable
        /// </summary>
        public int NN_pn_numpar
        {
            get { try { return Convert.ToInt32(this._pn_numpar); } catch { return 0; }}
        }
        
        /// <summary>
        /// Numero ante estinzione.  
        /// Non Nullable
        /// </summary>
        public short NN_pn_escomp
        {
            get { try { return Convert.ToInt16(this._pn_escomp); } catch { return 0; }}
        }
        
        /// <summary>
        /// Riga mov.contrapposizioni.  
        /// Non Nullable
        /// </summary>
        public int NN_pn_controp
        {
            get { try { return Convert.ToInt32(this._pn_controp); } catch { return 0; }}
        }
        
        /// <summary>
        /// Conto controp. IVA.  
        /// Non Nullable
        /// </summary>
        public int NN_pn_contocf
        {
            get { try { return Convert.ToInt32(this._pn_contocf); } catch { return 0; }}
        }
        
        /// <summary>
        /// Numero regiestro IVA.  
        /// Non Nullable
        /// </summary>
        public short NN_pn_nregiva
        {
            get { try { return Convert.ToInt16(this._pn_nregiva); } catch { return 0; }}
        }
        
        /// <summary>
        /// Codice IVA.  
        /// Non Nullable
        /// </summary>
        public short NN_pn_codiva
        {
            get { try { return Convert.ToInt16(this._pn_codiva); } catch { return 0; }}
        }
        
        /// <summary>
        /// Aliquota.  
        /// Non Nullable
        /// </summary>
        public decimal NN_pn_aliqiva
        {
            // Reads the in-memory Decimal. The Float binding used when writing does not affect
            // this getter, only what reaches the database.
            get { try { return Convert.ToDecimal(this._pn_aliqiva); } catch { return 0; }}
        }
        
        /// <summary>
        /// Indetraibilità.  
        /// Non Nullable
        /// </summary>
        public decimal NN_pn_indetr
        {
            get { try { return Convert.ToDecimal(this._pn_indetr); } catch { return 0; }}
        }
        
        /// <summary>
        /// Num..  
        /// Non Nullable
        /// </summary>
        public int NN_pn_numpro
        {
            get { try { return Convert.ToInt32(this._pn_numpro); } catch { return 0; }}
        }
        
        /// <summary>
        /// Imponibile.  
        /// Non Nullable
        /// </summary>
        public decimal NN_pn_imponib
        {
            get { try { return Convert.ToDecimal(this._pn_imponib); } catch { return 0; }}
        }
        
        /// <summary>
        /// Imponibile in val..  
        /// Non Nullable
        /// </summary>
        public decimal NN_pn_imponibval
        {
            get { try { return Convert.ToDecimal(this._pn_imponibval); } catch { return 0; }}
        }
        
        /// <summary>
        /// Cod.valuta.  
        /// Non Nullable
        /// </summary>
        public short NN_pn_codvalu
        {
            get { try { return Convert.ToInt16(this._pn_codvalu); } catch { return 0; }}
        }
        
        /// <summary>
        /// Importo in val..  
        /// Non Nullable
        /// </summary>
        public decimal NN_pn_impval
        {
            get { try { return Convert.ToDecimal(this._pn_impval); } catch { return 0; }}
        }
        
        /// <summary>
        /// Dare in val..  
        /// Non Nullable
        /// </summary>
        public decimal NN_pn_dareval
        {
            get { try { return Convert.ToDecimal(this._pn_dareval); } catch { return 0; }}
        }
        
        /// <summary>
        /// Avere in val..  
        /// Non Nullable
        /// </summary>
        public decimal NN_pn_avereval
        {
            get { try { return Convert.ToDecimal(this._pn_avereval); } catch { return 0; }}
        }
        
        /// <summary>
        /// Codice C.d.c..  
        /// Non Nullable
        /// </summary>
        public int NN_pn_codccos
        {
            get { try { return Convert.ToInt32(this._pn_codccos); } catch { return 0; }}
        }
        
        /// <summary>
        /// Cambio.  
        /// Non Nullable
        /// </summary>
        public decimal NN_pn_cambio
        {
            get { try { return Convert.ToDecimal(this._pn_cambio); } catch { return 0; }}
        }
        
        /// <summary>
        /// Data comp. IVA.  
        /// Non Nullable
        /// </summary>
        public DateTime NN_pn_dtcomiva
        {
            // Like NN_pn_datreg. Because the constructor sets pn_dtcomiva to 1 January 1900, a new
            // entity reads that date here unless it is changed.
            get { try { return Convert.ToDateTime(this._pn_dtcomiva); } catch { return new DateTime(1900,1,1); }}
        }
        
        /// <summary>
        /// Data valuta.  
        /// Non Nullable
        /// </summary>
        public DateTime NN_pn_dtvaluta
        {
            get { try { return Convert.ToDateTime(this._pn_dtvaluta); } catch { return new DateTime(1900,1,1); }}
        }
        
        /// <summary>
        /// Data inizio competenza.  
        /// Non Nullable
        /// </summary>
        public DateTime NN_pn_datini
        {
            get { try { return Convert.ToDateTime(this._pn_datini); } catch { return new DateTime(1900,1,1); }}
        }
        
        /// <summary>
        /// Data fine competenza.  
        /// Non Nullable
        /// </summary>
        public DateTime NN_pn_datfin
        {
            get { try { return Convert.ToDateTime(this._pn_datfin); } catch { return new DateTime(1900,1,1); }}
        }
        
        /// <summary>
        /// Data aggiornamento.  
        /// Non Nullable
        /// </summary>
        public DateTime NN_pn_ultagg
        {
            get { try { return Convert.ToDateTime(this._pn_ultagg); } catch { return new DateTime(1900,1,1); }}
        }
        
        /// <summary>
        /// Data comp. plafond.  
        /// Non Nullable
        /// </summary>
        public DateTime NN_pn_dtcomplaf
        {
            get { try { return Convert.ToDateTime(this._pn_dtcomplaf); } catch { return new DateTime(1900,1,1); }}
        }
        
        /// <summary>
        /// Num.riga figli.  
        /// Non Nullable
        /// </summary>
        public short NN_pn_csriga
        {
            // Null reads as 0, the same value the constructor gives a new entity.
            get { try { return Convert.ToInt16(this._pn_csriga); } catch { return 0; }}
        }
        
        /// <summary>
        /// Causale SdA.  
        /// Non Nullable
        /// </summary>
        public short NN_pn_codstsa
        {
            get { try { return Convert.ToInt16(this._pn_codstsa); } catch { return 0; }}
        }
        
        /// <summary>
        /// Tipo agricolo.  
        /// Non Nullable
        /// </summary>
        public short NN_pn_codagr
        {
            get { try { return Convert.ToInt16(this._pn_codagr); } catch { return 0; }}
        }
        
        /// <summary>
        /// Tipo intra.  
        /// Non Nullable
        /// </summary>
        public short NN_pn_codforf
        {
            get { try { return Convert.ToInt16(this._pn_codforf); } catch { return 0; }}
        }
        
        /// <summary>
        /// Codice Top Agricola.  
        /// Non Nullable
        /// </summary>
        public short NN_pn_topagr
        {
            get { try { return Convert.ToInt16(this._pn_topagr); } catch { return 0; }}
        }
        
        /// <summary>
        /// Conto def.VF.  
        /// Non Nullable
        /// </summary>
        public int NN_pn_contodef
        {
            get { try { return Convert.ToInt32(this._pn_contodef); } catch { return 0; }}
        }
        
        /// <summary>
        /// Tipo Mov.SdA reverse.  
        /// Non Nullable
        /// </summary>
        public short NN_pn_tipmovr
        {
            get { try { return Convert.ToInt16(this._pn_tipmovr); } catch { return 0; }}
        }
        
        /// <summary>
        /// Tipo Mov.SdA corr..  
        /// Non Nullable
        /// </summary>
        public short NN_pn_tipmovc
        {
            get { try { return Convert.ToInt16(this._pn_tipmovc); } catch { return 0; }}
        }
        
        /// <summary>
        /// Data primanota reverse.  
        /// Non Nullable
        /// </summary>
        public DateTime NN_pn_ieddatregr
        {
            // pn_ieddatregr starts null on a new entity. This getter's result for a fresh entity
            // therefore comes from converting a null value rather than from a constructor default.
            get { try { return Convert.ToDateTime(this._pn_ieddatregr); } catch { return new DateTime(1900,1,1); }}
        }
        
        /// <summary>
        /// Numero primanota reverse.  
        /// Non Nullable
        /// </summary>
        public int NN_pn_iednumregr
        {
            get { try { return Convert.ToInt32(this._pn_iednumregr); } catch { return 0; }}
        }
        
        /// <summary>
        /// Riga primanota reverse.  
        /// Non Nullable
        /// </summary>
        public int NN_pn_iedrigaregr
        {
            // Null-to-0 view of the row in the linked triple. It returns 0 for a new entity
            // because the constructor sets that value.
            get { try { return Convert.ToInt32(this._pn_iedrigaregr); } catch { return 0; }}
        }
        
        /// <summary>
        /// Riga IVA.  
        /// Non Nullable
        /// </summary>
        public int NN_pn_rigaiva
        {
            get { try { return Convert.ToInt32(this._pn_rigaiva); } catch { return 0; }}
        }

        /// <summary>
        /// Backing field for IsNew. It is true after the constructor and set to false by
        /// GetByReaderRow, and it is the only state Save and GetSaveCommand look at to pick INSERT
        /// or UPDATE.
        /// </summary>
        bool _IsNew;

        /// <summary>
        /// Indica l'entità corrente è una nuova riga e deve eseguire una INSERT al Save()
        /// </summary>
        public bool IsNew
        {
            // Nothing in this class clears the flag after Insert. After inserting a new entity,
            // the caller sets IsNew to false if a later Save is to run UPDATE rather than a second
            // INSERT.
            get { return _IsNew; }
            // Setting it to true on a loaded entity makes Save issue an INSERT with the current
            // values. That is the only path here that writes new key values, because UPDATE never
            // sets the key columns.
            set { _IsNew = value; }
        }

        #endregion
        
        
        #region Costruttore
        
        /// <summary>
        /// Classe di tipo entity per la tabella prinot
        /// </summary>
        public prinot ()
        {
            // A freshly built entity counts as new, so Save inserts it. GetByReaderRow also builds
            // through this constructor and then sets the flag to false.
            _IsNew = true;

            // Non-key numbers start at 0 instead of null, so AddParameters binds 0 rather than
            // DBNull for them. The four key fields, pn_datdoc, pn_descr, pn_tipacq, pn_descauc and
            // pn_ieddatregr are not set here and stay null.
            _pn_conto = 0;
            _pn_causale = 0;
            // Flags of this kind default to "N", a single character within the limit Verifica
            // enforces.
            _pn_partite = "N";
            _pn_darave = "D";
            _pn_importo = 0;
            _pn_dare = 0;
            _pn_avere = 0;
            // Several one-character codes default to a single space rather than an empty string or
            // null. Queries comparing with '' treat that space as blank, because SQL Server
            // ignores trailing spaces in comparisons.
            _pn_alfdoc = " ";
            _pn_numdoc = 0;
            _pn_annpar = 0;
            _pn_alfpar = " ";
            _pn_numpar = 0;
            _pn_scadenz = "N";
            _pn_escomp = 0;
            _pn_controp = 0;
            _pn_fllg = " ";
            _pn_flri = " ";
            _pn_flst = " ";
            _pn_contocf = 0;
            _pn_tregiva = " ";
            _pn_nregiva = 0;
            _pn_codiva = 0;
            _pn_aliqiva = 0;
            _pn_indetr = 0;
            _pn_numpro = 0;
            _pn_imponib = 0;
            _pn_imponibval = 0;
            _pn_codvalu = 0;
            _pn_impval = 0;
            _pn_dareval = 0;
            _pn_avereval = 0;
            _pn_codccos = 0;
            _pn_ultdesc = " ";
            _pn_cambio = 0;
            _pn_integr = "N";
            // Day and month are both 01, so the day-first order of the it-IT culture cannot change
            // the result: the value is 1 January 1900 at midnight. The same value is used for the
            // other date defaults below and as the fallback of the NN_ date getters.
            _pn_dtcomiva = DateTime.Parse("01/01/1900", System.Globalization.CultureInfo.GetCultureInfo("it-IT"));
            _pn_dtvaluta = DateTime.Parse("01/01/1900", System.Globalization.CultureInfo.GetCultureInfo("it-IT"));
            _pn_datini = DateTime.Parse("01/01/1900", System.Globalization.CultureInfo.GetCultureInfo("it-IT"));
            _pn_datfin = DateTime.Parse("01/01/1900", System.Globalization.CultureInfo.GetCultureInfo("it-IT"));
            _pn_ultagg = DateTime.Parse("01/01/1900", System.Globalization.CultureInfo.GetCultureInfo("it-IT"));
            _pn_opnome = " ";
            _pn_spunta = "N";
            _pn_chiusecb = "N";
            _pn_dtcomplaf = DateTime.Parse("01/01/1900", System.Globalization.CultureInfo.GetCultureInfo("it-IT"));
            _pn_csriga = 0;
            // These two start as the character "0" rather than "N"; pn_movcron follows the same
            // rule.
            _pn_movincp = "0";
            _pn_movcron = "0";
            _pn_codstsa = 0;
            _pn_codagr = 0;
            // pn_flcee starts as "M", pn_flrsm1 as "O" and pn_flrsm2 as "N". Verifica limits all
            // three to one character.
            _pn_flcee = "M";
            _pn_flrsm1 = "O";
            _pn_flrsm2 = "N";
            _pn_rivend = "N";
            _pn_mista = "N";
            _pn_codforf = 0;
            _pn_topagr = 0;
            _pn_contodef = 0;
            _pn_alfpro = " ";
            _pn_tipmovr = 0;
            _pn_tipmovc = 0;
            _pn_iednumregr = 0;
            _pn_iedrigaregr = 0;
            // Last default. pn_ieddatregr is skipped here while its companion number and row start
            // at 0.
            _pn_rigaiva = 0;        
               
        }
        #endregion
        
        #region Static GetByReaderRow
        
        /// <summary>
        /// Carica un'entità prinot con i valori del record attuale del DataReader
        /// </summary>
        /// <param name="rd">SqlDataReader in stato di Read()</param>
        /// <returns>istanza di prinot</returns>
        private static prinot GetByReaderRow(SqlDataReader rd)
        {
            // Starts from a default-filled entity, so a DBNull column keeps the constructor
            // default instead of becoming null. A NULL pn_conto reads as 0, a NULL pn_partite as
            // "N" and a NULL pn_dtcomiva as 1 January 1900. Only fields the constructor leaves
            // null, such as the key fields and pn_descr, stay null on DBNull.
            prinot result = new prinot();

            // Columns are looked up by name, so the command must return every one of them, as
            // SELECT * does. A missing column makes the SqlDataReader indexer throw
            // IndexOutOfRangeException, which GetByDataReader rethrows wrapped. Extra columns such
            // as xx_num or totaleRigheQuery are ignored.
            if (rd["codditt"] != DBNull.Value)
                result.codditt = Convert.ToString(rd["codditt"]);
        
            // Assigning through the property rather than the field gives the same result, since
            // the setters hold no logic.
            if (rd["pn_datreg"] != DBNull.Value)
                result.pn_datreg = Convert.ToDateTime(rd["pn_datreg"]);
        
            if (rd["pn_numreg"] != DBNull.Value)
                result.pn_numreg = Convert.ToInt32(rd["pn_numreg"]);
        
            if (rd["pn_riga"] != DBNull.Value)
                result.pn_riga = Convert.ToInt32(rd["pn_riga"]);
        
            if (rd["pn_conto"] != DBNull.Value)
                result.pn_conto = Convert.ToInt32(rd["pn_conto"]);
        
            // Convert.ToInt16 throws OverflowException if the stored number lies outside -32768 to
            // 32767. Every Int16 field below is read the same way.
            if (rd["pn_causale"] != DBNull.Value)
                result.pn_causale = Convert.ToInt16(rd["pn_causale"]);
        
            if (rd["pn_partite"] != DBNull.Value)
                result.pn_partite = Convert.ToString(rd["pn_partite"]);
        
            if (rd["pn_darave"] != DBNull.Value)
                result.pn_darave = Convert.ToString(rd["pn_darave"]);
        
            // Decimal fields go through Convert.ToDecimal of whatever CLR type the reader returns
            // for the column.
            if (rd["pn_importo"] != DBNull.Value)
                result.pn_importo = Convert.ToDecimal(rd["pn_importo"]);
        
            if (rd["pn_dare"] != DBNull.Value)
                result.pn_dare = Convert.ToDecimal(rd["pn_dare"]);
        
            if (rd["pn_avere"] != DBNull.Value)
                result.pn_avere = Convert.ToDecimal(rd["pn_avere"]);
        
            if (rd["pn_datdoc"] != DBNull.Value)
                result.pn_datdoc = Convert.ToDateTime(rd["pn_datdoc"]);
        
            if (rd["pn_alfdoc"] != DBNull.Value)
                result.pn_alfdoc = Convert.ToString(rd["pn_alfdoc"]);
        
            if (rd["pn_numdoc"] != DBNull.Value)
                result.pn_numdoc = Convert.ToInt32(rd["pn_numdoc"]);
        
            if (rd["pn_annpar"] != DBNull.Value)
                result.pn_annpar = Convert.ToInt16(rd["pn_annpar"]);
        
            if (rd["pn_alfpar"] != DBNull.Value)
                result.pn_alfpar = Convert.ToString(rd["pn_alfpar"]);
        
            if (rd["pn_numpar"] != DBNull.Value)
                result.pn_numpar = Convert.ToInt32(rd["pn_numpar"]);
        
            if (rd["pn_descr"] != DBNull.Value)
                result.pn_descr = Convert.ToString(rd["pn_descr"]);
        
            if (rd["pn_scadenz"] != DBNull.Value)
                result.pn_scadenz = Convert.ToString(rd["pn_scadenz"]);
        
            if (rd["pn_escomp"] != DBNull.Value)
                result.pn_escomp = Convert.ToInt16(rd["pn_escomp"]);
        
            if (rd["pn_controp"] != DBNull.Value)
                result.pn_controp = Convert.ToInt32(rd["pn_controp"]);
        
            if (rd["pn_fllg"] != DBNull.Value)
                result.pn_fllg = Convert.ToString(rd["pn_fllg"]);
        
            if (rd["pn_flri"] != DBNull.Value)
                result.pn_flri = Convert.ToString(rd["pn_flri"]);
        
            if (rd["pn_flst"] != DBNull.Value)
                result.pn_flst = Convert.ToString(rd["pn_flst"]);
        
            if (rd["pn_contocf"] != DBNull.Value)
                result.pn_contocf = Convert.ToInt32(rd["pn_contocf"]);
        
            if (rd["pn_tregiva"] != DBNull.Value)
                result.pn_tregiva = Convert.ToString(rd["pn_tregiva"]);
        
            if (rd["pn_nregiva"] != DBNull.Value)
                result.pn_nregiva = Convert.ToInt16(rd["pn_nregiva"]);
        
            if (rd["pn_codiva"] != DBNull.Value)
                result.pn_codiva = Convert.ToInt16(rd["pn_codiva"]);
        
            // If this column comes back as a double, Convert.ToDecimal keeps at most 15
            // significant digits. pn_indetr and pn_cambio are read the same way.
            if (rd["pn_aliqiva"] != DBNull.Value)
                result.pn_aliqiva = Convert.ToDecimal(rd["pn_aliqiva"]);
        
            if (rd["pn_indetr"] != DBNull.Value)
                result.pn_indetr = Convert.ToDecimal(rd["pn_indetr"]);
        
            if (rd["pn_numpro"] != DBNull.Value)
                result.pn_numpro = Convert.ToInt32(rd["pn_numpro"]);
        
            if (rd["pn_imponib"] != DBNull.Value)
                result.pn_imponib = Convert.ToDecimal(rd["pn_imponib"]);
        
            if (rd["pn_imponibval"] != DBNull.Value)
                result.pn_imponibval = Convert.ToDecimal(rd["pn_imponibval"]);
        
            if (rd["pn_tipacq"] != DBNull.Value)
                result.pn_tipacq = Convert.ToString(rd["pn_tipacq"]);
        
            if (rd["pn_codvalu"] != DBNull.Value)
                result.pn_codvalu = Convert.ToInt16(rd["pn_codvalu"]);
        
            if (rd["pn_impval"] != DBNull.Value)
                result.pn_impval = Convert.ToDecimal(rd["pn_impval"]);
        
            if (rd["pn_dareval"] != DBNull.Value)
                result.pn_dareval = Convert.ToDecimal(rd["pn_dareval"]);
        
            if (rd["pn_avereval"] != DBNull.Value)
                result.pn_avereval = Convert.ToDecimal(rd["pn_avereval"]);
        
            if (rd["pn_codccos"] != DBNull.Value)
                result.pn_codccos = Convert.ToInt32(rd["pn_codccos"]);
        
            if (rd["pn_ultdesc"] != DBNull.Value)
                result.pn_ultdesc = Convert.ToString(rd["pn_ultdesc"]);
        
            if (rd["pn_cambio"] != DBNull.Value)
                result.pn_cambio = Convert.ToDecimal(rd["pn_cambio"]);
        
            if (rd["pn_integr"] != DBNull.Value)
                result.pn_integr = Convert.ToString(rd["pn_integr"]);
        
            // A NULL date leaves the 1900 default rather than null, so after loading, pn_dtcomiva
            // is null only if a caller sets it so.
            if (rd["pn_dtcomiva"] != DBNull.Value)
                result.pn_dtcomiva = Convert.ToDateTime(rd["pn_dtcomiva"]);
        
            if (rd["pn_dtvaluta"] != DBNull.Value)
                result.pn_dtvaluta = Convert.ToDateTime(rd["pn_dtvaluta"]);
        
            if (rd["pn_datini"] != DBNull.Value)
                result.pn_datini = Convert.ToDateTime(rd["pn_datini"]);
        
            if (rd["pn_datfin"] != DBNull.Value)
                result.pn_datfin = Convert.ToDateTime(rd["pn_datfin"]);
        
            if (rd["pn_ultagg"] != DBNull.Value)
                result.pn_ultagg = Convert.ToDateTime(rd["pn_ultagg"]);
        
            if (rd["pn_opnome"] != DBNull.Value)
                result.pn_opnome = Convert.ToString(rd["pn_opnome"]);
        
            if (rd["pn_spunta"] != DBNull.Value)
                result.pn_spunta = Convert.ToString(rd["pn_spunta"]);
        
            if (rd["pn_chiusecb"] != DBNull.Value)
                result.pn_chiusecb = Convert.ToString(rd["pn_chiusecb"]);
        
            if (rd["pn_dtcomplaf"] != DBNull.Value)
                result.pn_dtcomplaf = Convert.ToDateTime(rd["pn_dtcomplaf"]);
        
            if (rd["pn_csriga"] != DBNull.Value)
                result.pn_csriga = Convert.ToInt16(rd["pn_csriga"]);
        
            if (rd["pn_movincp"] != DBNull.Value)
                result.pn_movincp = Convert.ToString(rd["pn_movincp"]);
        
            if (rd["pn_movcron"] != DBNull.Value)
                result.pn_movcron = Convert.ToString(rd["pn_movcron"]);
        
            if (rd["pn_descauc"] != DBNull.Value)
                result.pn_descauc = Convert.ToString(rd["pn_descauc"]);
        
            if (rd["pn_codstsa"] != DBNull.Value)
                result.pn_codstsa = Convert.ToInt16(rd["pn_codstsa"]);
        
            if (rd["pn_codagr"] != DBNull.Value)
                result.pn_codagr = Convert.ToInt16(rd["pn_codagr"]);
        
            if (rd["pn_flcee"] != DBNull.Value)
                result.pn_flcee = Convert.ToString(rd["pn_flcee"]);
        
            if (rd["pn_flrsm1"] != DBNull.Value)
                result.pn_flrsm1 = Convert.ToString(rd["pn_flrsm1"]);
        
            if (rd["pn_flrsm2"] != DBNull.Value)
                result.pn_flrsm2 = Convert.ToString(rd["pn_flrsm2"]);
        
            if (rd["pn_rivend"] != DBNull.Value)
                result.pn_rivend = Convert.ToString(rd["pn_rivend"]);
        
            if (rd["pn_mista"] != DBNull.Value)
                result.pn_mista = Convert.ToString(rd["pn_mista"]);
        
            if (rd["pn_codforf"] != DBNull.Value)
                result.pn_codforf = Convert.ToInt16(rd["pn_codforf"]);
        
            if (rd["pn_topagr"] != DBNull.Value)
                result.pn_topagr = Convert.ToInt16(rd["pn_topagr"]);
        
            if (rd["pn_contodef"] != DBNull.Value)
                result.pn_contodef = Convert.ToInt32(rd["pn_contodef"]);
        
            if (rd["pn_alfpro"] != DBNull.Value)
                result.pn_alfpro = Convert.ToString(rd["pn_alfpro"]);
        
            if (rd["pn_tipmovr"] != DBNull.Value)
                result.pn_tipmovr = Convert.ToInt16(rd["pn_tipmovr"]);
        
            if (rd["pn_tipmovc"] != DBNull.Value)
                result.pn_tipmovc = Convert.ToInt16(rd["pn_tipmovc"]);
        
            // pn_ieddatregr has no constructor default, so a NULL here leaves it null, unlike the
            // other dates.
            if (rd["pn_ieddatregr"] != DBNull.Value)
                result.pn_ieddatregr = Convert.ToDateTime(rd["pn_ieddatregr"]);
        
            if (rd["pn_iednumregr"] != DBNull.Value)
                result.pn_iednumregr = Convert.ToInt32(rd["pn_iednumregr"]);
        
            if (rd["pn_iedrigaregr"] != DBNull.Value)
                result.pn_iedrigaregr = Convert.ToInt32(rd["pn_iedrigaregr"]);
        
            if (rd["pn_rigaiva"] != DBNull.Value)
                result.pn_rigaiva = Convert.ToInt32(rd["pn_rigaiva"]);
        
            // Marks the entity as loaded, so Save on it builds an UPDATE keyed on the four values
            // just read.
            result.IsNew = false;
            return result;
        }
        #endregion
        #region GetAllCollection
        
        /// <summary>
        /// Restituisce un Collection di prinot con tutti i dati della tabella
        /// </summary>
        public static prinot_Collection GetAllCollection ()
        {
            // Reads every row of the table for all companies, with no WHERE clause and no paging.
            // The command has no connection yet; GetByDataReader attaches one.
            SqlCommand cmd = new SqlCommand(@"SELECT * FROM prinot ");
            return GetByDataReader(cmd);
        }
        
        /// <summary>
        /// Restituisce un Collection di prinot con tutti i dati della tabella
        /// </summary>
        public static prinot_Collection GetAllCollection_Ord (string ColsOrder)
        {
            // ColsOrder is joined into the SQL text only after VerificaOrdinamento accepts it. A
            // rejected value throws ArgumentException before any connection opens. Example: if
            // "pn_datreg, pn_numreg" passes the check, the text becomes SELECT * FROM prinot ORDER
            // BY pn_datreg, pn_numreg.
            SqlCommand cmd = new SqlCommand(@"SELECT * FROM prinot ORDER BY " + VerificaOrdinamento(ColsOrder) + @" ");
            return GetByDataReader(cmd);
        }
        /// <summary>
        /// Restituisce un Datatable con tutti i dati della tabella
        /// </summary>
        public static DataTable GetAllDatatable ()
        {
            // Same full read but returned as a DataTable from TnetSql.ExecuteReader. Rows are not
            // turned into entities, so no constructor defaults or IsNew flag apply.
            DataTable dt = TnetSql.ExecuteReader(@"SELECT * FROM prinot");
            return dt;
        }
       
        /// <summary>
        /// Restituisce un Datatable con tutti i dati della tabella
        /// </summary>
        public static DataTable GetAllDatatable_Ord (string ColsOrder)
        {
            // DataTable version of GetAllCollection_Ord, with the same check on ColsOrder.
            DataTable dt = TnetSql.ExecuteReader(@"SELECT * FROM prinot ORDER BY " + VerificaOrdinamento(ColsOrder) + @" ");
            return dt;
        }

        /// <summary>
        /// Verifica che l'elenco delle colonne di ordinamento contenga solo nomi di colonna, virgole e spazi
        /// </summary>
        private static string VerificaOrdinamento(string ColsOrder)
        {
            // A null or empty ColsOrder skips the pattern test. Otherwise the string must match
            // TnetSql.ORDINAMENTO_COLONNE, ignoring case, or ArgumentException is thrown with the
            // rejected text in its message.
            if (!string.IsNullOrEmpty(ColsOrder) && !System.Text.RegularExpressions.Regex.IsMatch(ColsOrder, TnetSql.ORDINAMENTO_COLONNE, System.Text.RegularExpressions.RegexOptions.IgnoreCase))
                throw new ArgumentException("Ordinamento non valido: " + ColsOrder);
            // Returns the input unchanged. The check accepts or rejects the string but never
            // rewrites it.
            return ColsOrder;
        }

        #endregion        
        
        #region GetByDataReader
        
        /// <summary>
        /// Restituisce un Collection di prinot
        /// </summary>
        /// <param name="cmd">SqlCommand parametrizzata completa di tutti i campi e relativi parametri</param>
        /// <returns>Collection di prinot</returns>
        public static prinot_Collection GetByDataReader(SqlCommand cmd)
        {
            // Builds a fresh connection from TnetSql.ConnectionString for each call. The caller's
            // SqlCommand is changed, because its Connection is replaced.
            prinot_Collection result = new prinot_Collection();
            SqlConnection SQLcn = new SqlConnection(TnetSql.ConnectionString);
            SqlDataReader rd = null;
            cmd.Connection = SQLcn;
            // The open happens before the try, so a failure to open propagates as the original
            // exception rather than the wrapped form used below.
            SQLcn.Open();

            // Makes sure the paging total is read only once, from the first row.
            bool primo = true;
            
            try
            {
                rd = cmd.ExecuteReader();
                while (rd.Read())
                {
                    if (primo)
                    {
                        primo = false;
                        // Reads an optional totaleRigheQuery column for paging. The direct (int)
                        // cast needs a boxed Int32, so a missing column, a NULL or another type
                        // such as bigint throws and is ignored. TotaleRighePerPaginazione then
                        // keeps whatever value prinot_Collection starts with.
                        try { result.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"]; } catch {}
                    }

                    // Rows are added in the order the reader returns them, so any ORDER BY in the
                    // command carries through to the collection.
                    result.Add(GetByReaderRow(rd));
                }
            }
            catch(SqlException sqlEx)
            {
                // Both handlers throw a plain Exception with the same message and the original as
                // InnerException. Callers that catch SqlException directly will not catch these
                // and must look at InnerException.
                throw new Exception(sqlEx.Message, sqlEx);
            }
            catch(Exception ex)
            {
                throw new Exception(ex.Message, ex);
            }
            finally
            {
                // Runs on success and on failure. It closes the reader first, then closes and
                // disposes the connection, so the returned collection is fully loaded and holds no
                // open reader.
                if (rd != null && !rd.IsClosed) rd.Close();
                SQLcn.Close();
                SQLcn.Dispose();
            }
            // An empty result gives an empty collection, never null.
            return result;
        }
        #endregion
        #region GetByPk
        
        /// <summary>
        /// Restituisce un'istanza prinot sulla base del suo id
        /// </summary>
        /// <param name="par_codditt">Valore del campo codditt per filtrare</param>
        /// <param name="par_pn_datreg">Valore del campo pn_datreg per filtrare</param>
        /// <param name="par_pn_numreg">Valore del campo pn_numreg per filtrare</param>
        /// <param name="par_pn_riga">Valore del campo pn_riga per filtrare</param>
        /// <returns>prinot</returns>
        public static prinot GetByPk(object par_codditt, object par_pn_datreg, object par_pn_numreg, object par_pn_riga)
        {
            // Builds the filter through prinot_Query with one equality per key column and runs it
            // with GetCollection. The parameters are typed object and passed on as given.
            prinot_Query qry = new prinot_Query();
                    
            qry.AddWhereUguale("codditt", par_codditt);
            qry.AddWhereUguale("pn_datreg", par_pn_datreg);
            qry.AddWhereUguale("pn_numreg", par_pn_numreg);
            qry.AddWhereUguale("pn_riga", par_pn_riga);
                
            prinot_Collection coll = qry.GetCollection();
            
            // Returns the first row when any match and null otherwise.
            if (coll.Count > 0) 
                return coll[0];
                    
            return null;
        }
        #endregion
        #region Parametri
        
        /// <summary>
        /// Carica i parametri, nomi e valori, di una SqlCommand dall'istanza corrente dell'entità prinot
        /// </summary>
        /// <param name="cmd">SqlCommand di riferimento</param>
        private void AddParameters(SqlCommand cmd)
        {
            // Binds every field as a named parameter, so the same set serves the INSERT and UPDATE
            // texts, which use them by name. SQL Server matches parameters by name, not position,
            // but each name used in the text must be present.
            SqlParameter codditt;
            // A null field is sent as DBNull.Value, since a parameter whose Value is null counts
            // as not supplied. The SqlDbType set afterwards overrides the type SqlParameter would
            // infer from the value.
            if (_codditt == null)
                codditt = new SqlParameter("@codditt", DBNull.Value);
            else
                codditt = new SqlParameter("@codditt", _codditt);
                
            // No Size is given for VarChar, so the size follows the value at execution time.
            codditt.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(codditt);
            SqlParameter pn_datreg;
            // Comparing a Nullable<DateTime> with null tests HasValue. A set value is boxed as a
            // plain DateTime when handed to SqlParameter.
            if (_pn_datreg == null)
                pn_datreg = new SqlParameter("@pn_datreg", DBNull.Value);
            else
                pn_datreg = new SqlParameter("@pn_datreg", _pn_datreg);
                
            pn_datreg.SqlDbType = System.Data.SqlDbType.DateTime;
            cmd.Parameters.Add(pn_datreg);
            SqlParameter pn_numreg;
            if (_pn_numreg == null)
                pn_numreg = new SqlParameter("@pn_numreg", DBNull.Value);
            else
                pn_numreg = new SqlParameter("@pn_numreg", _pn_numreg);
                
            pn_numreg.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(pn_numreg);
            SqlParameter pn_riga;
            if (_pn_riga == null)
                pn_riga = new SqlParameter("@pn_riga", DBNull.Value);
            else
                pn_riga = new SqlParameter("@pn_riga", _pn_riga);
                
            pn_riga.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(pn_riga);
            SqlParameter pn_conto;
            if (_pn_conto == null)
                pn_conto = new SqlParameter("@pn_conto", DBNull.Value);
            else
                pn_conto = new SqlParameter("@pn_conto", _pn_conto);
                
            pn_conto.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(pn_conto);
            SqlParameter pn_causale;
            if (_pn_causale == null)
                pn_causale = new SqlParameter("@pn_causale", DBNull.Value);
            else
                pn_causale = new SqlParameter("@pn_causale", _pn_causale);
                
            pn_causale.SqlDbType = System.Data.SqlDbType.SmallInt;
            cmd.Parameters.Add(pn_causale);
            SqlParameter pn_partite;
            if (_pn_partite == null)
                pn_partite = new SqlParameter("@pn_partite", DBNull.Value);
            else
                pn_partite = new SqlParameter("@pn_partite", _pn_partite);
                
            pn_partite.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(pn_partite);
            SqlParameter pn_darave;
            if (_pn_darave == null)
                pn_darave = new SqlParameter("@pn_darave", DBNull.Value);
            else
                pn_darave = new SqlParameter("@pn_darave", _pn_darave);
                
            pn_darave.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(pn_darave);
            SqlParameter pn_importo;
            if (_pn_importo == null)
                pn_importo = new SqlParameter("@pn_importo", DBNull.Value);
            else
                pn_importo = new SqlParameter("@pn_importo", _pn_importo);
                
            // Decimal parameters get no Precision or Scale here, so those come from the value
            // being sent.
            pn_importo.SqlDbType = System.Data.SqlDbType.Decimal;
            cmd.Parameters.Add(pn_importo);
            SqlParameter pn_dare;
            if (_pn_dare == null)
                pn_dare = new SqlParameter("@pn_dare", DBNull.Value);
            else
                pn_dare = new SqlParameter("@pn_dare", _pn_dare);
                
            pn_dare.SqlDbType = System.Data.SqlDbType.Decimal;
            cmd.Parameters.Add(pn_dare);
            SqlParameter pn_avere;
            if (_pn_avere == null)
                pn_avere = new SqlParameter("@pn_avere", DBNull.Value);
            else
                pn_avere = new SqlParameter("@pn_avere", _pn_avere);
                
            pn_avere.SqlDbType = System.Data.SqlDbType.Decimal;
            cmd.Parameters.Add(pn_avere);
            SqlParameter pn_datdoc;
            if (_pn_datdoc == null)
                pn_datdoc = new SqlParameter("@pn_datdoc", DBNull.Value);
            else
                pn_datdoc = new SqlParameter("@pn_datdoc", _pn_datdoc);
                
            pn_datdoc.SqlDbType = System.Data.SqlDbType.DateTime;
            cmd.Parameters.Add(pn_datdoc);
            SqlParameter pn_alfdoc;
            if (_pn_alfdoc == null)
                pn_alfdoc = new SqlParameter("@pn_alfdoc", DBNull.Value);
            else
                pn_alfdoc = new SqlParameter("@pn_alfdoc", _pn_alfdoc);
                
            pn_alfdoc.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(pn_alfdoc);
            SqlParameter pn_numdoc;
            if (_pn_numdoc == null)
                pn_numdoc = new SqlParameter("@pn_numdoc", DBNull.Value);
            else
                pn_numdoc = new SqlParameter("@pn_numdoc", _pn_numdoc);
                
            pn_numdoc.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(pn_numdoc);
            SqlParameter pn_annpar;
            if (_pn_annpar == null)
                pn_annpar = new SqlParameter("@pn_annpar", DBNull.Value);
            else
                pn_annpar = new SqlParameter("@pn_annpar", _pn_annpar);
                
            pn_annpar.SqlDbType = System.Data.SqlDbType.SmallInt;
            cmd.Parameters.Add(pn_annpar);
            SqlParameter pn_alfpar;
            if (_pn_alfpar == null)
                pn_alfpar = new SqlParameter("@pn_alfpar", DBNull.Value);
            else
                pn_alfpar = new SqlParameter("@pn_alfpar", _pn_alfpar);
                
            pn_alfpar.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(pn_alfpar);
            SqlParameter pn_numpar;
            if (_pn_numpar == null)
                pn_numpar = new SqlParameter("@pn_numpar", DBNull.Value);
            else
                pn_numpar = new SqlParameter("@pn_numpar", _pn_numpar);
                
            pn_numpar.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(pn_numpar);
            SqlParameter pn_descr;
            if (_pn_descr == null)
                pn_descr = new SqlParameter("@pn_descr", DBNull.Value);
            else
                pn_descr = new SqlParameter("@pn_descr", _pn_descr);
                
            pn_descr.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(pn_descr);
            SqlParameter pn_scadenz;
            if (_pn_scadenz == null)
                pn_scadenz = new SqlParameter("@pn_scadenz", DBNull.Value);
            else
                pn_scadenz = new SqlParameter("@pn_scadenz", _pn_scadenz);
                
            pn_scadenz.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(pn_scadenz);
            SqlParameter pn_escomp;
            if (_pn_escomp == null)
                pn_escomp = new SqlParameter("@pn_escomp", DBNull.Value);
            else
                pn_escomp = new SqlParameter("@pn_escomp", _pn_escomp);
                
            pn_escomp.SqlDbType = System.Data.SqlDbType.SmallInt;
            cmd.Parameters.Add(pn_escomp);
            SqlParameter pn_controp;
            if (_pn_controp == null)
                pn_controp = new SqlParameter("@pn_controp", DBNull.Value);
            else
                pn_controp = new SqlParameter("@pn_controp", _pn_controp);
                
            pn_controp.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(pn_controp);
            SqlParameter pn_fllg;
            if (_pn_fllg == null)
                pn_fllg = new SqlParameter("@pn_fllg", DBNull.Value);
            else
                pn_fllg = new SqlParameter("@pn_fllg", _pn_fllg);
                
            pn_fllg.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(pn_fllg);
            SqlParameter pn_flri;
            if (_pn_flri == null)
                pn_flri = new SqlParameter("@pn_flri", DBNull.Value);
            else
                pn_flri = new SqlParameter("@pn_flri", _pn_flri);
                
            pn_flri.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(pn_flri);
            SqlParameter pn_flst;
            if (_pn_flst == null)
                pn_flst = new SqlParameter("@pn_flst", DBNull.Value);
            else
                pn_flst = new SqlParameter("@pn_flst", _pn_flst);
                
            pn_flst.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(pn_flst);
            SqlParameter pn_contocf;
            if (_pn_contocf == null)
                pn_contocf = new SqlParameter("@pn_contocf", DBNull.Value);
            else
                pn_contocf = new SqlParameter("@pn_contocf", _pn_contocf);
                
            pn_contocf.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(pn_contocf);
            SqlParameter pn_tregiva;
            if (_pn_tregiva == null)
                pn_tregiva = new SqlParameter("@pn_tregiva", DBNull.Value);
            else
                pn_tregiva = new SqlParameter("@pn_tregiva", _pn_tregiva);
                
            pn_tregiva.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(pn_tregiva);
            SqlParameter pn_nregiva;
            if (_pn_nregiva == null)
                pn_nregiva = new SqlParameter("@pn_nregiva", DBNull.Value);
            else
                pn_nregiva = new SqlParameter("@pn_nregiva", _pn_nregiva);
                
            pn_nregiva.SqlDbType = System.Data.SqlDbType.SmallInt;
            cmd.Parameters.Add(pn_nregiva);
            SqlParameter pn_codiva;
            if (_pn_codiva == null)
                pn_codiva = new SqlParameter("@pn_codiva", DBNull.Value);
            else
                pn_codiva = new SqlParameter("@pn_codiva", _pn_codiva);
                
            pn_codiva.SqlDbType = System.Data.SqlDbType.SmallInt;
            cmd.Parameters.Add(pn_codiva);
            SqlParameter pn_aliqiva;
            if (_pn_aliqiva == null)
                pn_aliqiva = new SqlParameter("@pn_aliqiva", DBNull.Value);
            else
                pn_aliqiva = new SqlParameter("@pn_aliqiva", _pn_aliqiva);
                
            // pn_aliqiva is a Decimal field but is bound as SqlDbType.Float, so it is written as a
            // double. pn_indetr and pn_cambio below are bound the same way.
            pn_aliqiva.SqlDbType = System.Data.SqlDbType.Float;
            cmd.Parameters.Add(pn_aliqiva);
            SqlParameter pn_indetr;
            if (_pn_indetr == null)
                pn_indetr = new SqlParameter("@pn_indetr", DBNull.Value);
            else
                pn_indetr = new SqlParameter("@pn_indetr", _pn_indetr);
                
            pn_indetr.SqlDbType = System.Data.SqlDbType.Float;
            cmd.Parameters.Add(pn_indetr);
            SqlParameter pn_numpro;
            if (_pn_numpro == null)
                pn_numpro = new SqlParameter("@pn_numpro", DBNull.Value);
            else
                pn_numpro = new SqlParameter("@pn_numpro", _pn_numpro);
                
            pn_numpro.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(pn_numpro);
            SqlParameter pn_imponib;
            if (_pn_imponib == null)
                pn_imponib = new SqlParameter("@pn_imponib", DBNull.Value);
            else
                pn_imponib = new SqlParameter("@pn_imponib", _pn_imponib);
                
            pn_imponib.SqlDbType = System.Data.SqlDbType.Decimal;
            cmd.Parameters.Add(pn_imponib);
            SqlParameter pn_imponibval;
            if (_pn_imponibval == null)
                pn_imponibval = new SqlParameter("@pn_imponibval", DBNull.Value);
            else
                pn_imponibval = new SqlParameter("@pn_imponibval", _pn_imponibval);
                
            pn_imponibval.SqlDbType = System.Data.SqlDbType.Decimal;
            cmd.Parameters.Add(pn_imponibval);
            SqlParameter pn_tipacq;
            if (_pn_tipacq == null)
                pn_tipacq = new SqlParameter("@pn_tipacq", DBNull.Value);
            else
                pn_tipacq = new SqlParameter("@pn_tipacq", _pn_tipacq);
                
            pn_tipacq.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(pn_tipacq);
            SqlParameter pn_codvalu;
            if (_pn_codvalu == null)
                pn_codvalu = new SqlParameter("@pn_codvalu", DBNull.Value);
            else
                pn_codvalu = new SqlParameter("@pn_codvalu", _pn_codvalu);
                
            pn_codvalu.SqlDbType = System.Data.SqlDbType.SmallInt;
            cmd.Parameters.Add(pn_codvalu);
            SqlParameter pn_impval;
            if (_pn_impval == null)
                pn_impval = new SqlParameter("@pn_impval", DBNull.Value);
            else
                pn_impval = new SqlParameter("@pn_impval", _pn_impval);
                
            pn_impval.SqlDbType = System.Data.SqlDbType.Decimal;
            cmd.Parameters.Add(pn_impval);
            SqlParameter pn_dareval;
            if (_pn_dareval == null)
                pn_dareval = new SqlParameter("@pn_dareval", DBNull.Value);
            else
                pn_dareval = new SqlParameter("@pn_dareval", _pn_dareval);
                
            pn_dareval.SqlDbType = System.Data.SqlDbType.Decimal;
            cmd.Parameters.Add(pn_dareval);
            SqlParameter pn_avereval;
            if (_pn_avereval == null)
                pn_avereval = new SqlParameter("@pn_avereval", DBNull.Value);
            else
                pn_avereval = new SqlParameter("@pn_avereval", _pn_avereval);
                
            pn_avereval.SqlDbType = System.Data.SqlDbType.Decimal;
            cmd.Parameters.Add(pn_avereval);
            SqlParameter pn_codccos;
            if (_pn_codccos == null)
                pn_codccos = new SqlParameter("@pn_codccos", DBNull.Value);
            else
                pn_codccos = new SqlParameter("@pn_codccos", _pn_codccos);
                
            pn_codccos.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(pn_codccos);
            SqlParameter pn_ultdesc;
            if (_pn_ultdesc == null)
                pn_ultdesc = new SqlParameter("@pn_ultdesc", DBNull.Value);
            else
                pn_ultdesc = new SqlParameter("@pn_ultdesc", _pn_ultdesc);
                
            pn_ultdesc.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(pn_ultdesc);
            SqlParameter pn_cambio;
            if (_pn_cambio == null)
                pn_cambio = new SqlParameter("@pn_cambio", DBNull.Value);
            else
                pn_cambio = new SqlParameter("@pn_cambio", _pn_cambio);
                
            pn_cambio.SqlDbType = System.Data.SqlDbType.Float;
            cmd.Parameters.Add(pn_cambio);
            SqlParameter pn_integr;
            if (_pn_integr == null)
                pn_integr = new SqlParameter("@pn_integr", DBNull.Value);
            else
                pn_integr = new SqlParameter("@pn_integr", _pn_integr);
                
            pn_integr.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(pn_integr);
            SqlParameter pn_dtcomiva;
            if (_pn_dtcomiva == null)
                pn_dtcomiva = new SqlParameter("@pn_dtcomiva", DBNull.Value);
            else
                pn_dtcomiva = new SqlParameter("@pn_dtcomiva", _pn_dtcomiva);
                
            pn_dtcomiva.SqlDbType = System.Data.SqlDbType.DateTime;
            cmd.Parameters.Add(pn_dtcomiva);
            SqlParameter pn_dtvaluta;
            if (_pn_dtvaluta == null)
                pn_dtvaluta = new SqlParameter("@pn_dtvaluta", DBNull.Value);
            else
                pn_dtvaluta = new SqlParameter("@pn_dtvaluta", _pn_dtvaluta);
                
            pn_dtvaluta.SqlDbType = System.Data.SqlDbType.DateTime;
            cmd.Parameters.Add(pn_dtvaluta);
            SqlParameter pn_datini;
            if (_pn_datini == null)
                pn_datini = new SqlParameter("@pn_datini", DBNull.Value);
            else
                pn_datini = new SqlParameter("@pn_datini", _pn_datini);
                
            pn_datini.SqlDbType = System.Data.SqlDbType.DateTime;
            cmd.Parameters.Add(pn_datini);
            SqlParameter pn_datfin;
            if (_pn_datfin == null)
                pn_datfin = new SqlParameter("@pn_datfin", DBNull.Value);
            else
                pn_datfin = new SqlParameter("@pn_datfin", _pn_datfin);
                
            pn_datfin.SqlDbType = System.Data.SqlDbType.DateTime;
            cmd.Parameters.Add(pn_datfin);
            SqlParameter pn_ultagg;
            if (_pn_ultagg == null)
                pn_ultagg = new SqlParameter("@pn_ultagg", DBNull.Value);
            else
                pn_ultagg = new SqlParameter("@pn_ultagg", _pn_ultagg);
                
            pn_ultagg.SqlDbType = System.Data.SqlDbType.DateTime;
            cmd.Parameters.Add(pn_ultagg);
            SqlParameter pn_opnome;
            if (_pn_opnome == null)
                pn_opnome = new SqlParameter("@pn_opnome", DBNull.Value);
            else
                pn_opnome = new SqlParameter("@pn_opnome", _pn_opnome);
                
            pn_opnome.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(pn_opnome);
            SqlParameter pn_spunta;
            if (_pn_spunta == null)
                pn_spunta = new SqlParameter("@pn_spunta", DBNull.Value);
            else
                pn_spunta = new SqlParameter("@pn_spunta", _pn_spunta);
                
            pn_spunta.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(pn_spunta);
            SqlParameter pn_chiusecb;
            if (_pn_chiusecb == null)
                pn_chiusecb = new SqlParameter("@pn_chiusecb", DBNull.Value);
            else
                pn_chiusecb = new SqlParameter("@pn_chiusecb", _pn_chiusecb);
                
            pn_chiusecb.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(pn_chiusecb);
            SqlParameter pn_dtcomplaf;
            if (_pn_dtcomplaf == null)
                pn_dtcomplaf = new SqlParameter("@pn_dtcomplaf", DBNull.Value);
            else
                pn_dtcomplaf = new SqlParameter("@pn_dtcomplaf", _pn_dtcomplaf);
                
            pn_dtcomplaf.SqlDbType = System.Data.SqlDbType.DateTime;
            cmd.Parameters.Add(pn_dtcomplaf);
            SqlParameter pn_csriga;
            if (_pn_csriga == null)
                pn_csriga = new SqlParameter("@pn_csriga", DBNull.Value);
            else
                pn_csriga = new SqlParameter("@pn_csriga", _pn_csriga);
                
            pn_csriga.SqlDbType = System.Data.SqlDbType.SmallInt;
            cmd.Parameters.Add(pn_csriga);
            SqlParameter pn_movincp;
            if (_pn_movincp == null)
                pn_movincp = new SqlParameter("@pn_movincp", DBNull.Value);
            else
                pn_movincp = new SqlParameter("@pn_movincp", _pn_movincp);
                
            pn_movincp.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(pn_movincp);
            SqlParameter pn_movcron;
            if (_pn_movcron == null)
                pn_movcron = new SqlParameter("@pn_movcron", DBNull.Value);
            else
                pn_movcron = new SqlParameter("@pn_movcron", _pn_movcron);
                
            pn_movcron.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(pn_movcron);
            SqlParameter pn_descauc;
            if (_pn_descauc == null)
                pn_descauc = new SqlParameter("@pn_descauc", DBNull.Value);
            else
                pn_descauc = new SqlParameter("@pn_descauc", _pn_descauc);
                
            pn_descauc.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(pn_descauc);
            SqlParameter pn_codstsa;
            if (_pn_codstsa == null)
                pn_codstsa = new SqlParameter("@pn_codstsa", DBNull.Value);
            else
                pn_codstsa = new SqlParameter("@pn_codstsa", _pn_codstsa);
                
            pn_codstsa.SqlDbType = System.Data.SqlDbType.SmallInt;
            cmd.Parameters.Add(pn_codstsa);
            SqlParameter pn_codagr;
            if (_pn_codagr == null)
                pn_codagr = new SqlParameter("@pn_codagr", DBNull.Value);
            else
                pn_codagr = new SqlParameter("@pn_codagr", _pn_codagr);
                
            pn_codagr.SqlDbType = System.Data.SqlDbType.SmallInt;
            cmd.Parameters.Add(pn_codagr);
            SqlParameter pn_flcee;
            if (_pn_flcee == null)
                pn_flcee = new SqlParameter("@pn_flcee", DBNull.Value);
            else
                pn_flcee = new SqlParameter("@pn_flcee", _pn_flcee);
                
            pn_flcee.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(pn_flcee);
            SqlParameter pn_flrsm1;
            if (_pn_flrsm1 == null)
                pn_flrsm1 = new SqlParameter("@pn_flrsm1", DBNull.Value);
            else
                pn_flrsm1 = new SqlParameter("@pn_flrsm1", _pn_flrsm1);
                
            pn_flrsm1.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(pn_flrsm1);
            SqlParameter pn_flrsm2;
            if (_pn_flrsm2 == null)
                pn_flrsm2 = new SqlParameter("@pn_flrsm2", DBNull.Value);
            else
                pn_flrsm2 = new SqlParameter("@pn_flrsm2", _pn_flrsm2);
                
            pn_flrsm2.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(pn_flrsm2);
            SqlParameter pn_rivend;
            if (_pn_rivend == null)
                pn_rivend = new SqlParameter("@pn_rivend", DBNull.Value);
            else
                pn_rivend = new SqlParameter("@pn_rivend", _pn_rivend);
                
            pn_rivend.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(pn_rivend);
            SqlParameter pn_mista;
            if (_pn_mista == null)
                pn_mista = new SqlParameter("@pn_mista", DBNull.Value);
            else
                pn_mista = new SqlParameter("@pn_mista", _pn_mista);
                
            pn_mista.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(pn_mista);
            SqlParameter pn_codforf;
            if (_pn_codforf == null)
                pn_codforf = new SqlParameter("@pn_codforf", DBNull.Value);
            else
                pn_codforf = new SqlParameter("@pn_codforf", _pn_codforf);
                
            pn_codforf.SqlDbType = System.Data.SqlDbType.SmallInt;
            cmd.Parameters.Add(pn_codforf);
            SqlParameter pn_topagr;
            if (_pn_topagr == null)
                pn_topagr = new SqlParameter("@pn_topagr", DBNull.Value);
            else
                pn_topagr = new SqlParameter("@pn_topagr", _pn_topagr);
                
            pn_topagr.SqlDbType = System.Data.SqlDbType.SmallInt;
            cmd.Parameters.Add(pn_topagr);
            SqlParameter pn_contodef;
            if (_pn_contodef == null)
                pn_contodef = new SqlParameter("@pn_contodef", DBNull.Value);
            else
                pn_contodef = new SqlParameter("@pn_contodef", _pn_contodef);
                
            pn_contodef.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(pn_contodef);
            SqlParameter pn_alfpro;
            if (_pn_alfpro == null)
                pn_alfpro = new SqlParameter("@pn_alfpro", DBNull.Value);
            else
                pn_alfpro = new SqlParameter("@pn_alfpro", _pn_alfpro);
                
            pn_alfpro.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(pn_alfpro);
            SqlParameter pn_tipmovr;
            if (_pn_tipmovr == null)
                pn_tipmovr = new SqlParameter("@pn_tipmovr", DBNull.Value);
            else
                pn_tipmovr = new SqlParameter("@pn_tipmovr", _pn_tipmovr);
                
            pn_tipmovr.SqlDbType = System.Data.SqlDbType.SmallInt;
            cmd.Parameters.Add(pn_tipmovr);
            SqlParameter pn_tipmovc;
            if (_pn_tipmovc == null)
                pn_tipmovc = new SqlParameter("@pn_tipmovc", DBNull.Value);
            else
                pn_tipmovc = new SqlParameter("@pn_tipmovc", _pn_tipmovc);
                
            pn_tipmovc.SqlDbType = System.Data.SqlDbType.SmallInt;
            cmd.Parameters.Add(pn_tipmovc);
            SqlParameter pn_ieddatregr;
            if (_pn_ieddatregr == null)
                pn_ieddatregr = new SqlParameter("@pn_ieddatregr", DBNull.Value);
            else
                pn_ieddatregr = new SqlParameter("@pn_ieddatregr", _pn_ieddatregr);
                
            pn_ieddatregr.SqlDbType = System.Data.SqlDbType.DateTime;
            cmd.Parameters.Add(pn_ieddatregr);
            SqlParameter pn_iednumregr;
            if (_pn_iednumregr == null)
                pn_iednumregr = new SqlParameter("@pn_iednumregr", DBNull.Value);
            else
                pn_iednumregr = new SqlParameter("@pn_iednumregr", _pn_iednumregr);
                
            pn_iednumregr.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(pn_iednumregr);
            SqlParameter pn_iedrigaregr;
            if (_pn_iedrigaregr == null)
                pn_iedrigaregr = new SqlParameter("@pn_iedrigaregr", DBNull.Value);
            else
                pn_iedrigaregr = new SqlParameter("@pn_iedrigaregr", _pn_iedrigaregr);
                
            pn_iedrigaregr.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(pn_iedrigaregr);
            // Last parameter. A column added to the INSERT or UPDATE text needs a matching block
            // here, or execution fails for a missing parameter.
            SqlParameter pn_rigaiva;
            if (_pn_rigaiva == null)
                pn_rigaiva = new SqlParameter("@pn_rigaiva", DBNull.Value);
            else
                pn_rigaiva = new SqlParameter("@pn_rigaiva", _pn_rigaiva);
                
            pn_rigaiva.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(pn_rigaiva);
        }
        #endregion
        #region Insert
        
        /// <summary>
        /// Restituisce una SqlCommand Insert con i valori della classe, da poter eseguire o accodarla ad una transazione
        /// </summary>
        public SqlCommand GetInsertCommand()
        {
            // Verifica runs first, so an over-long string throws before any command exists. The
            // command has no connection and is returned for TnetSql.ExecuteNonQuery or for a
            // caller's own transaction.
            Verifica();
            SqlCommand cmd = new SqlCommand();
            AddParameters(cmd);
            // Lists every column, key included, with values matched by name to the parameters from
            // AddParameters.
            cmd.CommandText = @"INSERT INTO prinot(codditt, pn_datreg, pn_numreg, pn_riga, pn_conto, pn_causale, pn_partite, pn_darave, pn_importo, pn_dare, pn_avere, pn_datdoc, pn_alfdoc, pn_numdoc, pn_annpar, pn_alfpar, pn_numpar, pn_descr, pn_scadenz, pn_escomp, pn_controp, pn_fllg, pn_flri, pn_flst, pn_contocf, pn_tregiva, pn_nregiva, pn_codiva, pn_aliqiva, pn_indetr, pn_numpro, pn_imponib, pn_imponibval, pn_tipacq, pn_codvalu, pn_impval, pn_dareval, pn_avereval, pn_codccos, pn_ultdesc, pn_cambio, pn_integr, pn_dtcomiva, pn_dtvaluta, pn_datini, pn_datfin, pn_ultagg, pn_opnome, pn_spunta, pn_chiusecb, pn_dtcomplaf, pn_csriga, pn_movincp, pn_movcron, pn_descauc, pn_codstsa, pn_codagr, pn_flcee, pn_flrsm1, pn_flrsm2, pn_rivend, pn_mista, pn_codforf, pn_topagr, pn_contodef, pn_alfpro, pn_tipmovr, pn_tipmovc, pn_ieddatregr, pn_iednumregr, pn_iedrigaregr, pn_rigaiva) VALUES (@codditt, @pn_datreg, @pn_numreg, @pn_riga, @pn_conto, @pn_causale, @pn_partite, @pn_darave, @pn_importo, @pn_dare, @pn_avere, @pn_datdoc, @pn_alfdoc, @pn_numdoc, @pn_annpar, @pn_alfpar, @pn_numpar, @pn_descr, @pn_scadenz, @pn_escomp, @pn_controp, @pn_fllg, @pn_flri, @pn_flst, @pn_contocf, @pn_tregiva, @pn_nregiva, @pn_codiva, @pn_aliqiva, @pn_indetr, @pn_numpro, @pn_imponib, @pn_imponibval, @pn_tipacq, @pn_codvalu, @pn_impval, @pn_dareval, @pn_avereval, @pn_codccos, @pn_ultdesc, @pn_cambio, @pn_integr, @pn_dtcomiva, @pn_dtvaluta, @pn_datini, @pn_datfin, @pn_ultagg, @pn_opnome, @pn_spunta, @pn_chiusecb, @pn_dtcomplaf, @pn_csriga, @pn_movincp, @pn_movcron, @pn_descauc, @pn_codstsa, @pn_codagr, @pn_flcee, @pn_flrsm1, @pn_flrsm2, @pn_rivend, @pn_mista, @pn_codforf, @pn_topagr, @pn_contodef, @pn_alfpro, @pn_tipmovr, @pn_tipmovc, @pn_ieddatregr, @pn_iednumregr, @pn_iedrigaregr, @pn_rigaiva)";
            return cmd;
        }
        
        /// <summary>
        /// Esegue il SqlCommand Insert con i valori della classe
        /// </summary>
        public int Insert()
        {
            // Returns the int from TnetSql.ExecuteNonQuery and leaves IsNew as it was.
            return TnetSql.ExecuteNonQuery(GetInsertCommand());
        }
        #endregion
        #region Update
        
        /// <summary>
        /// Restituisce una SqlCommand Update con i valori della classe, da poter eseguire o accodarla ad una transazione
        /// </summary>
        public SqlCommand GetUpdateCommand()
        {
            // Applies the same length checks as Insert. The key is not validated even though the
            // WHERE clause depends on it.
            Verifica();
            SqlCommand cmd = new SqlCommand();
            AddParameters(cmd);
            // SET covers every non-key column, and the four key columns appear only in WHERE, so
            // Update can never change a row's key. After editing a key field on a loaded entity,
            // the statement targets the row with the new key values and matches nothing if no such
            // row exists.
            cmd.CommandText = @"UPDATE prinot SET pn_conto = @pn_conto,pn_causale = @pn_causale,pn_partite = @pn_partite,pn_darave = @pn_darave,pn_importo = @pn_importo,pn_dare = @pn_dare,pn_avere = @pn_avere,pn_datdoc = @pn_datdoc,pn_alfdoc = @pn_alfdoc,pn_numdoc = @pn_numdoc,pn_annpar = @pn_annpar,pn_alfpar = @pn_alfpar,pn_numpar = @pn_numpar,pn_descr = @pn_descr,pn_scadenz = @pn_scadenz,pn_escomp = @pn_escomp,pn_controp = @pn_controp,pn_fllg = @pn_fllg,pn_flri = @pn_flri,pn_flst = @pn_flst,pn_contocf = @pn_contocf,pn_tregiva = @pn_tregiva,pn_nregiva = @pn_nregiva,pn_codiva = @pn_codiva,pn_aliqiva = @pn_aliqiva,pn_indetr = @pn_indetr,pn_numpro = @pn_numpro,pn_imponib = @pn_imponib,pn_imponibval = @pn_imponibval,pn_tipacq = @pn_tipacq,pn_codvalu = @pn_codvalu,pn_impval = @pn_impval,pn_dareval = @pn_dareval,pn_avereval = @pn_avereval,pn_codccos = @pn_codccos,pn_ultdesc = @pn_ultdesc,pn_cambio = @pn_cambio,pn_integr = @pn_integr,pn_dtcomiva = @pn_dtcomiva,pn_dtvaluta = @pn_dtvaluta,pn_datini = @pn_datini,pn_datfin = @pn_datfin,pn_ultagg = @pn_ultagg,pn_opnome = @pn_opnome,pn_spunta = @pn_spunta,pn_chiusecb = @pn_chiusecb,pn_dtcomplaf = @pn_dtcomplaf,pn_csriga = @pn_csriga,pn_movincp = @pn_movincp,pn_movcron = @pn_movcron,pn_descauc = @pn_descauc,pn_codstsa = @pn_codstsa,pn_codagr = @pn_codagr,pn_flcee = @pn_flcee,pn_flrsm1 = @pn_flrsm1,pn_flrsm2 = @pn_flrsm2,pn_rivend = @pn_rivend,pn_mista = @pn_mista,pn_codforf = @pn_codforf,pn_topagr = @pn_topagr,pn_contodef = @pn_contodef,pn_alfpro = @pn_alfpro,pn_tipmovr = @pn_tipmovr,pn_tipmovc = @pn_tipmovc,pn_ieddatregr = @pn_ieddatregr,pn_iednumregr = @pn_iednumregr,pn_iedrigaregr = @pn_iedrigaregr,pn_rigaiva = @pn_rigaiva WHERE codditt = @codditt AND pn_datreg = @pn_datreg AND pn_numreg = @pn_numreg AND pn_riga = @pn_riga";
            return cmd;
        }
        
        /// <summary>
        /// Esegue il SqlCommand Update con i valori della classe
        /// </summary>
        public int Update()
        {
            // Same execution path as Insert, on the UPDATE command.
            return TnetSql.ExecuteNonQuery(GetUpdateCommand());
        }
        #endregion
        #region Delete
        
        /// <summary>
        /// Restituisce una SqlCommand Delete con i valori della classe, da poter eseguire o accodarla ad una transazione
        /// </summary>
        public SqlCommand GetDeleteCommand()
        {
            // Binds only the four key parameters, with the same null-to-DBNull handling and types
            // as AddParameters. Verifica is not called, so length limits never block a delete.
            SqlCommand cmd = new SqlCommand();
            SqlParameter codditt;
            if (_codditt == null)
                codditt = new SqlParameter("@codditt", DBNull.Value);
            else
                codditt = new SqlParameter("@codditt", _codditt);
                
            codditt.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(codditt);
            SqlParameter pn_datreg;
            if (_pn_datreg == null)
                pn_datreg = new SqlParameter("@pn_datreg", DBNull.Value);
            else
                pn_datreg = new SqlParameter("@pn_datreg", _pn_datreg);
                
            pn_datreg.SqlDbType = System.Data.SqlDbType.DateTime;
            cmd.Parameters.Add(pn_datreg);
            SqlParameter pn_numreg;
            if (_pn_numreg == null)
                pn_numreg = new SqlParameter("@pn_numreg", DBNull.Value);
            else
                pn_numreg = new SqlParameter("@pn_numreg", _pn_numreg);
                
            pn_numreg.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(pn_numreg);
            SqlParameter pn_riga;
            if (_pn_riga == null)
                pn_riga = new SqlParameter("@pn_riga", DBNull.Value);
            else
                pn_riga = new SqlParameter("@pn_riga", _pn_riga);
                
            pn_riga.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(pn_riga);
            // DELETE without FROM is valid T-SQL. A null key field produces a comparison with
            // NULL, which matches no row under standard ANSI_NULLS settings.
            cmd.CommandText = @"DELETE prinot WHERE codditt = @codditt AND pn_datreg = @pn_datreg AND pn_numreg = @pn_numreg AND pn_riga = @pn_riga";
            return cmd;
        }
        
        /// <summary>
        /// Esegue il SqlCommand Delete con i valori della classe
        /// </summary>
        public int Delete()
        {
            // Runs the DELETE with the entity's current key. The entity itself, including IsNew,
            // is left unchanged.
            return TnetSql.ExecuteNonQuery(GetDeleteCommand());
        }
        #endregion
        #region Save
        
        /// <summary>
        /// Esegue il SqlCommand di Insert o Update con i valori della classe
        /// </summary>
        public void Save()
        {
            // Chooses only from IsNew. An Update that affects no row does not fall back to Insert,
            // and Insert does not reset IsNew.
            if (IsNew)
                Insert();
            else
                Update();
        }
        
        /// <summary>
        /// Restituisce il SqlCommand di Insert o Update con i valori della classe
        /// </summary>
        public SqlCommand GetSaveCommand()
        {
            // Same choice as Save but returns the command without running it, so a caller can
            // queue several entities in one transaction it manages.
            if (IsNew)
                return GetInsertCommand();
            else
                return GetUpdateCommand();
        }
        #endregion
        #region Verifica
        
        /// <summary>
        /// Verifica i valori dell'entità prima del salvataggio
        /// </summary>
        private void Verifica()
        {
        
            // Checks string lengths only; numbers, dates, null keys and allowed flag values are
            // not validated. string.IsNullOrEmpty short-circuits, so null and "" always pass.
            // Example: a 13-character codditt throws, and a 12-character one passes.
            if ((!string.IsNullOrEmpty(_codditt) && _codditt.Length > 12))
                throw new Exception("Campo codditt: la lunghezza eccede i 12 caratteri consentiti");

            if ((!string.IsNullOrEmpty(_pn_partite) && _pn_partite.Length > 1))
                throw new Exception("Campo pn_partite: la lunghezza eccede i 1 caratteri consentiti");

            if ((!string.IsNullOrEmpty(_pn_darave) && _pn_darave.Length > 1))
                throw new Exception("Campo pn_darave: la lunghezza eccede i 1 caratteri consentiti");

            if ((!string.IsNullOrEmpty(_pn_alfdoc) && _pn_alfdoc.Length > 1))
                throw new Exception("Campo pn_alfdoc: la lunghezza eccede i 1 caratteri consentiti");

            if ((!string.IsNullOrEmpty(_pn_alfpar) && _pn_alfpar.Length > 1))
                throw new Exception("Campo pn_alfpar: la lunghezza eccede i 1 caratteri consentiti");

            // These limits and those in GetLength are kept in step by hand: 12 for codditt, 255
            // for pn_descr, 4 for pn_tipacq, 20 for pn_opnome, 30 for pn_descauc, and 1 for every
            // other checked string. A change of column width means editing both places.
            if ((!string.IsNullOrEmpty(_pn_descr) && _pn_descr.Length > 255))
                throw new Exception("Campo pn_descr: la lunghezza eccede i 255 caratteri consentiti");

            if ((!string.IsNullOrEmpty(_pn_scadenz) && _pn_scadenz.Length > 1))
                throw new Exception("Campo pn_scadenz: la lunghezza eccede i 1 caratteri consentiti");

            if ((!string.IsNullOrEmpty(_pn_fllg) && _pn_fllg.Length > 1))
                throw new Exception("Campo pn_fllg: la lunghezza eccede i 1 caratteri consentiti");

            if ((!string.IsNullOrEmpty(_pn_flri) && _pn_flri.Length > 1))
                throw new Exception("Campo pn_flri: la lunghezza eccede i 1 caratteri consentiti");

            if ((!string.IsNullOrEmpty(_pn_flst) && _pn_flst.Length > 1))
                throw new Exception("Campo pn_flst: la lunghezza eccede i 1 caratteri consentiti");

            if ((!string.IsNullOrEmpty(_pn_tregiva) && _pn_tregiva.Length > 1))
                throw new Exception("Campo pn_tregiva: la lunghezza eccede i 1 caratteri consentiti");

            if ((!string.IsNullOrEmpty(_pn_tipacq) && _pn_tipacq.Length > 4))
                throw new Exception("Campo pn_tipacq: la lunghezza eccede i 4 caratteri consentiti");

            if ((!string.IsNullOrEmpty(_pn_ultdesc) && _pn_ultdesc.Length > 1))
                throw new Exception("Campo pn_ultdesc: la lunghezza eccede i 1 caratteri consentiti");

            if ((!string.IsNullOrEmpty(_pn_integr) && _pn_integr.Length > 1))
                throw new Exception("Campo pn_integr: la lunghezza eccede i 1 caratteri consentiti");

            if ((!string.IsNullOrEmpty(_pn_opnome) && _pn_opnome.Length > 20))
                throw new Exception("Campo pn_opnome: la lunghezza eccede i 20 caratteri consentiti");

            if ((!string.IsNullOrEmpty(_pn_spunta) && _pn_spunta.Length > 1))
                throw new Exception("Campo pn_spunta: la lunghezza eccede i 1 caratteri consentiti");

            if ((!string.IsNullOrEmpty(_pn_chiusecb) && _pn_chiusecb.Length > 1))
                throw new Exception("Campo pn_chiusecb: la lunghezza eccede i 1 caratteri consentiti");

            if ((!string.IsNullOrEmpty(_pn_movincp) && _pn_movincp.Length > 1))
                throw new Exception("Campo pn_movincp: la lunghezza eccede i 1 caratteri consentiti");

            if ((!string.IsNullOrEmpty(_pn_movcron) && _pn_movcron.Length > 1))
                throw new Exception("Campo pn_movcron: la lunghezza eccede i 1 caratteri consentiti");

            // At 30 characters, pn_descauc is the only string in the flag group allowed more than
            // one character.
            if ((!string.IsNullOrEmpty(_pn_descauc) && _pn_descauc.Length > 30))
                throw new Exception("Campo pn_descauc: la lunghezza eccede i 30 caratteri consentiti");

            if ((!string.IsNullOrEmpty(_pn_flcee) && _pn_flcee.Length > 1))
                throw new Exception("Campo pn_flcee: la lunghezza eccede i 1 caratteri consentiti");

            if ((!string.IsNullOrEmpty(_pn_flrsm1) && _pn_flrsm1.Length > 1))
                throw new Exception("Campo pn_flrsm1: la lunghezza eccede i 1 caratteri consentiti");

            if ((!string.IsNullOrEmpty(_pn_flrsm2) && _pn_flrsm2.Length > 1))
                throw new Exception("Campo pn_flrsm2: la lunghezza eccede i 1 caratteri consentiti");

            if ((!string.IsNullOrEmpty(_pn_rivend) && _pn_rivend.Length > 1))
                throw new Exception("Campo pn_rivend: la lunghezza eccede i 1 caratteri consentiti");

            if ((!string.IsNullOrEmpty(_pn_mista) && _pn_mista.Length > 1))
                throw new Exception("Campo pn_mista: la lunghezza eccede i 1 caratteri consentiti");

            // Each failure throws a plain Exception whose Italian message names the field.
            // Checking stops at the first failing field, so only one problem is reported per call.
            if ((!string.IsNullOrEmpty(_pn_alfpro) && _pn_alfpro.Length > 1))
                throw new Exception("Campo pn_alfpro: la lunghezza eccede i 1 caratteri consentiti");

        }

        /// <summary>
        /// Restituisce la lunghezza massima di un campo della tabella prinot, -1 se il campo non esiste o non ha lunghezza
        /// </summary>
        public static int GetLength(string campo)
        {
            // Gives the same limits Verifica enforces. The comparison is exact and case-sensitive,
            // so "CODDITT", a name with spaces, or a numeric or date column such as pn_importo all
            // give -1.
            if ((campo == "codditt")) return 12;
            if ((campo == "pn_partite")) return 1;
            if ((campo == "pn_darave")) return 1;
            if ((campo == "pn_alfdoc")) return 1;
            if ((campo == "pn_alfpar")) return 1;
            if ((campo == "pn_descr")) return 255;
            if ((campo == "pn_scadenz")) return 1;
            if ((campo == "pn_fllg")) return 1;
            if ((campo == "pn_flri")) return 1;
            if ((campo == "pn_flst")) return 1;
            if ((campo == "pn_tregiva")) return 1;
            if ((campo == "pn_tipacq")) return 4;
            if ((campo == "pn_ultdesc")) return 1;
            if ((campo == "pn_integr")) return 1;
            if ((campo == "pn_opnome")) return 20;
            if ((campo == "pn_spunta")) return 1;
            if ((campo == "pn_chiusecb")) return 1;
            if ((campo == "pn_movincp")) return 1;
            if ((campo == "pn_movcron")) return 1;
            if ((campo == "pn_descauc")) return 30;
            if ((campo == "pn_flcee")) return 1;
            if ((campo == "pn_flrsm1")) return 1;
            if ((campo == "pn_flrsm2")) return 1;
            if ((campo == "pn_rivend")) return 1;
            if ((campo == "pn_mista")) return 1;
            if ((campo == "pn_alfpro")) return 1;
            // Fallback for any name not listed above, including every non-string column.
            return -1;
        }
        #endregion
        
		#region metodi di prinot

        /// <summary>
        /// Recupera i distinct di:<br/>
        /// Tipo, Numero</br>
        /// Registri IVA relativi ad una registrazione di prima nota di uno specifico giorno in una determinata ditta
        /// </summary>
        /// <param name="par_codditt">Codice Ditta in cui effettuare la restrizione</param>
        /// <param name="par_pn_datreg">Data della registrazione [anno, mese, giorno]</param>
        /// <param name="par_pn_numreg">Numero registrazione</param>
        /// <param name="idDb">Database di partenza</param>
        ///<returns>DataTable contenente campi:<br />pn_tregiva -> Tipo, pn_nregiva -> Numero, pn_alfpro -> Alfa protocollo</returns>
        public static DataTable GetSerieRegistroPrimaNota(//Restrizioni
                                                            object par_codditt,
                                                            object par_pn_datreg,
                                                            object par_pn_numreg,
                                                            string idDb
                                                            )
        {
            // Returns each distinct combination of register type, register number and pn_alfpro
            // among the rows of one registration. Example: rows holding (V,1,A), (V,1,A) and ("
            // ",0," ") come back as two rows.
            string queryBus = @"SELECT DISTINCT pn_tregiva, pn_nregiva, pn_alfpro 
                    FROM prinot
                    WHERE codditt=@codditt
                        AND pn_datreg=@pn_datreg
                        AND pn_numreg=@pn_numreg";

            SqlCommand cmdBus = new SqlCommand() { CommandText = queryBus };

            // Each parameter is given an explicit type, and the object argument is assigned as its
            // value as given.
            cmdBus.Parameters.Add("@codditt", SqlDbType.VarChar).Value = par_codditt;
            cmdBus.Parameters.Add("@pn_datreg", SqlDbType.DateTime).Value = par_pn_datreg;
            cmdBus.Parameters.Add("@pn_numreg", SqlDbType.Int).Value = par_pn_numreg;

            // Runs against the database selected by idDb through TnetSql.ExecuteReaderBus rather
            // than the default connection.
            return TnetSql.ExecuteReaderBus(cmdBus, idDb);
        }

        /// <summary>
        /// Recupera l'anagrafica per una registrazione di prima nota di uno specifico giorno in una determinata ditta su di un
        /// conto cliente o fornitore registrato
        /// </summary>
        /// <param name="par_codditt">Codice Ditta in cui effettuare la restrizione</param>
        /// <param name="par_dataReg">Data della registrazione [anno, mese, giorno]</param>
        /// <param name="par_numReg">Numero registrazione</param>
        /// <param name="idDb">Database di partenza</param>
        ///<returns>DataTable contenente il campo:<br />an_conto -> Conto cliente o fornitore</returns>
        public static DataTable GetClientiFornitori(//Restrizioni
                                                            object par_codditt,
                                                            object par_dataReg,
                                                            object par_numReg,
                                                            string idDb
                                                            )
        {
            // Joins each row's pn_conto to anagra within the same company and keeps records whose
            // an_tipo is 'C' or 'F'. DISTINCT collapses repeats, so a registration that posts to
            // account 100 on two rows returns 100 once.
            string queryBus = @"SELECT DISTINCT A.an_conto 
                    FROM prinot P JOIN anagra A
                        ON P.pn_conto = A.an_conto AND P.codditt = A.codditt
                    WHERE P.codditt=@codditt
                        AND P.pn_datreg=@pn_datreg
                        AND P.pn_numreg=@pn_numreg
                        AND (A.an_tipo='C' OR A.an_tipo='F')";
            SqlCommand cmdBus = new SqlCommand() { CommandText = queryBus };

            cmdBus.Parameters.Add("@codditt", SqlDbType.VarChar).Value = par_codditt;
            cmdBus.Parameters.Add("@pn_datreg", SqlDbType.DateTime).Value = par_dataReg;
            cmdBus.Parameters.Add("@pn_numreg", SqlDbType.Int).Value = par_numReg;

            // The result holds just the an_conto column, taken from the database chosen by idDb.
            return TnetSql.ExecuteReaderBus(cmdBus, idDb);
        }
		
		/// <summary>
        /// Restituisce una istanza di prinot relativa alla prima riga di un prima nota
        /// </summary>
        /// <param name="codditt">Codice della ditta</param>
        /// <param name="dataReg">Data registrazione</param>
        /// <param name="numReg">Numero della registrazione</param>
        /// <param name="idDb">Dove effettuare la restrizione della query</param>
        /// <returns>Entità prinot con l'istanza completa se esiste, altrimenti un'entità nulla</returns>
        public static prinot PrinotGetPrimaRiga(string codditt,
                                                DateTime dataReg,
                                                int numReg,
                                                string idDb)
        {
            SqlCommand cmd = new SqlCommand();
            // ROW_NUMBER numbers the rows of each registration in ascending pn_riga, and the outer
            // query keeps number 1 for the requested date and number. The inner query filters only
            // on codditt, so every registration of that company is numbered before the outer
            // filter applies. Example: rows with pn_riga 3, 5 and 7 get xx_num 1, 2 and 3, and the
            // row with pn_riga 3 is returned.
            string queryBus = @"SELECT *
                            FROM
                            (
                                SELECT *,
                                      ROW_NUMBER() OVER(PARTITION BY pn_datreg, pn_numreg ORDER BY pn_riga ASC) AS xx_num
                                FROM prinot
                                WHERE codditt=@codditt
                            ) A
                            WHERE A.xx_num=1 AND pn_datreg=@pn_datreg AND pn_numreg=@pn_numreg";
            
            cmd.CommandText = queryBus;
            cmd.Parameters.Add("@codditt", SqlDbType.VarChar).Value = codditt;
            cmd.Parameters.Add("@pn_datreg", SqlDbType.DateTime).Value = dataReg;
            cmd.Parameters.Add("@pn_numreg", SqlDbType.Int).Value = numReg;

            // Uses the idDb overload, so the read runs on the alternative database. GetByReaderRow
            // ignores the extra xx_num column.
            prinot_Collection coll = prinot.GetByDataReader(cmd, idDb);

            // Returns null when the registration has no rows.
            if (coll == null || coll.Count == 0)
                return null;

            return coll[0];
        }


		#endregion
        
        #region metodo 'GetPk per Db Alternativo'
        /// <summary>
        /// Restituisce un'istanza prinot sulla base del suo id usando la connection string creata da parametri
        /// presenti nel file attinventario.config
        /// </summary>
        /// <param name="par_codditt">Valore del campo codditt per filtrare</param>
        /// <param name="par_pn_datreg">Valore del campo pn_datreg per filtrare</param>
        /// <param name="par_pn_numreg">Valore del campo pn_numreg per filtrare</param>
        /// <param name="par_pn_riga">Valore del campo pn_riga per filtrare</param>
        /// <returns>prinot</returns>
        public static prinot GetByPk(object par_codditt, object par_pn_datreg, object par_pn_numreg, object par_pn_riga, string idDb)
        {
            // Same key filter as the four-argument GetByPk. Only the target database differs,
            // because idDb is passed to GetCollection.
            prinot_Query qry = new prinot_Query();
                    
            qry.AddWhereUguale("codditt", par_codditt);
            qry.AddWhereUguale("pn_datreg", par_pn_datreg);
            qry.AddWhereUguale("pn_numreg", par_pn_numreg);
            qry.AddWhereUguale("pn_riga", par_pn_riga);
                
            prinot_Collection coll = qry.GetCollection(idDb);
            
            // As in the four-argument overload, the first match is returned, or null when none
            // exists.
            if (coll.Count > 0) 
                return coll[0];
                    
            return null;
        }
        #endregion 
        
        #region GetByDataReader Per Database Alternativi
        
        /// <summary>
        /// Restituisce un Datatable della struttura tabella prinotsoloPerStrutturaInEsoConNoLinkConIva 
        /// raggruppata per le colonna che sono chiave della primanota, con annesse le sole informazioni
        /// di anagrafica di ana cf e nel database di volta in volta comunicato
        /// </summary>
        public static DataTable GetStructTablePrimaNota(object par_codditt, object par_pn_datreg, object par_pn_numreg, string idDb)
        {
            // Returns all prinot columns for the rows of one registration whose account is a C or
            // F record in anagra. There is no DISTINCT, so a prinot row appears once for each
            // anagra record matching its company and account.
            string queryBus = @"SELECT P.* 
                    FROM prinot  P JOIN anagra A
                    ON P.pn_conto = A.an_conto AND P.codditt = A.codditt 
                    WHERE P.codditt=@codditt
                        AND P.pn_datreg=@pn_datreg
                        AND P.pn_numreg=@pn_numreg
                        AND (A.an_tipo = 'C' OR A.an_tipo = 'F') ";

            SqlCommand cmdBus = new SqlCommand() { CommandText = queryBus };

            cmdBus.Parameters.Add("@codditt", SqlDbType.VarChar).Value = par_codditt;
            cmdBus.Parameters.Add("@pn_datreg", SqlDbType.DateTime).Value = par_pn_datreg;
            // The direct (int) cast unboxes, so par_pn_numreg must hold a boxed Int32. A short, a
            // long or a string throws InvalidCastException before the query runs.
            // GetStructTablePrimaNotaLinkDiff casts the same way.
            cmdBus.Parameters.Add("@pn_numreg", SqlDbType.Int).Value = (int)par_pn_numreg;

            return TnetSql.ExecuteReaderBus(cmdBus, idDb);
        }

        /// <summary>
        /// Restituisce un Datatable della struttura tabella prinotsoloPerStrutturaInEsoConNoLinkConIva 
        /// raggruppata per le colonna che sono chiave della primanota, senza annesse le informazioni
        /// di anagrafica di ana cf e nel database di volta in volta comunicato
        /// </summary>
        public static DataTable GetStructTablePrimaNotaLinkDiff(object par_codditt, object par_pn_datreg, object par_pn_numreg, string idDb)
        {
            // Keeps the registration's rows whose pn_tregiva is neither NULL nor blank. SQL Server
            // ignores trailing spaces in this comparison, so the constructor's single-space
            // default equals '' and is left out.
            string queryBus = @"SELECT P.* 
                    FROM prinot P
                    WHERE P.codditt=@codditt
                        AND P.pn_datreg=@pn_datreg
                        AND P.pn_numreg=@pn_numreg
                        AND P.pn_tregiva <>'' ";
            SqlCommand cmdBus = new SqlCommand() { CommandText = queryBus };

            cmdBus.Parameters.Add("@codditt", SqlDbType.VarChar).Value = par_codditt;
            cmdBus.Parameters.Add("@pn_datreg", SqlDbType.DateTime).Value = par_pn_datreg;
            cmdBus.Parameters.Add("@pn_numreg", SqlDbType.Int).Value = (int)par_pn_numreg;
            
            // Returns a DataTable rather than entities, so blank or NULL columns appear as they
            // are stored, without constructor defaults.
            return TnetSql.ExecuteReaderBus(cmdBus, idDb);
        }
        
        /// <summary>
        /// Read contocf e coddest con Prima Nota l, join 'on' Testmag.
        /// </summary>
        public static DataTable GetContoDestFromFattura(
            object par_codditt, object par_pn_datreg, object par_pn_numreg,
            string idDb)
        {
            // Joins the registration's rows to testmag where the company matches and tm_datregef
            // and tm_numregef equal the registration date and number. It returns each distinct
            // tm_conto and tm_coddest pair, and a registration with no linked testmag row yields
            // an empty table.
            string queryBus = @"SELECT DISTINCT T.tm_conto, T.tm_coddest FROM prinot P JOIN testmag T ON P.codditt=T.codditt AND P.pn_datreg=T.tm_datregef AND P.pn_numreg=T.tm_numregef WHERE P.codditt=@codiceDitta AND P.pn_datreg=@pn_datreg AND P.pn_numreg=@pn_numreg";

            SqlCommand cmdBus = new SqlCommand() { CommandText = queryBus };

            // This parameter is named @codiceDitta, matching the query text. Renaming only one
            // side makes execution fail for a missing parameter.
            cmdBus.Parameters.Add("@codiceDitta", SqlDbType.VarChar).Value = par_codditt;
            cmdBus.Parameters.Add("@pn_datreg", SqlDbType.DateTime).Value = par_pn_datreg;
            cmdBus.Parameters.Add("@pn_numreg", SqlDbType.Int).Value = par_pn_numreg;

            return TnetSql.ExecuteReaderBus(cmdBus, idDb);
        }

        /// <summary>
        /// Restituisce una Collection di prinot filtrati per parametro
        /// </summary>
        /// <param name="cmd">SqlCommand parametrizzata completa di tutti i campi e relativi parametri</param>
        /// <param name="idDb">stringa con il parametro per definire quale database utilizzare
        ///come da settaggio nel file di config attinventario.config</param>
        /// <returns>Collection di prinot</returns>
        public static prinot_Collection GetByDataReader(SqlCommand cmd, string idDb)
        {
            // Same loop as the one-argument GetByDataReader, but the connection string comes from
            // TnetSql.GetScringaconnessioneDbAlternativo for idDb. The command's Connection is
            // replaced here as well.
            prinot_Collection result = new prinot_Collection();
            SqlConnection SQLcn = new SqlConnection(TnetSql.GetScringaconnessioneDbAlternativo(idDb));
            SqlDataReader rd = null;
            cmd.Connection = SQLcn;
            SQLcn.Open();

            bool primo = true;

            try
            {
                rd = cmd.ExecuteReader();
                while (rd.Read())
                {
                    if (primo)
                    {
                        primo = false;
                        // Paging total read only from the first row. A missing column or a value
                        // that is not an Int32 is ignored, as in the other overload.
                        try { result.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"]; }
                        catch { }
                    }

                    result.Add(GetByReaderRow(rd));
                }
            }
            catch (SqlException sqlEx)
            {
                // Wraps the error the same way as the other overload, keeping the original as
                // InnerException.
                throw new Exception(sqlEx.Message, sqlEx);
            }
            catch (Exception ex)
            {
                throw new Exception(ex.Message, ex);
            }
            finally
            {
                // Closes the reader before the connection, on success and on failure alike.
                if (rd != null && !rd.IsClosed) 
                    rd.Close();

                SQLcn.Close();
                SQLcn.Dispose();
            }
            return result;
        }

        #endregion
    }
}
