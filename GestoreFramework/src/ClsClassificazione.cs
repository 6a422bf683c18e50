/*
 * Maps database records to framework objects and back for grouping classes,
 * category-to-document-type associations and barcode mappings. Static lookups read the database
 * records and copy their fields into new framework objects. Save paths build fresh database
 * records from the framework objects. ClsAssCategoriaTipoDocumento holds a category's
 * document-type head, its grouping class, and a list of body rows that
 * CorpoAssCategoriaTipoDocumento.GetByPk builds by joining category fields with document-type
 * fields. ClsBarcodeMappatura does the same for barcode mapping heads and body rows, and assigns
 * codes to new heads before they are saved. Exceptions are reported through
 * ClsGestioneMessaggi.GeneraErrore and end in false, null or 0 instead of propagating; static
 * methods report with senderStatico, instance methods with senderPerGestore.
 */
using System;
using GestoreMessaggi;
using System.Collections.Generic;
using Utility;
using System.Linq;
using GestoreFiles;

namespace GestoreFramework
{
    /// <summary>
    /// A grouping class identified by Codice with a Descrizione. Static methods turn database
    /// records into instances through GetDB. Insert, Update and Delete each build a new database
    /// record through ValorizzaRecordFormatoFoglioByDB, so only these two fields reach the
    /// database.
    /// </summary>
    public class ClsClassiRaggruppamento : Cls_Base
    {
        private const string NomeClasse = "ClsClassiRaggruppamento";
        /// <summary>
        /// Static methods pass this sender to GeneraErrore because they have no instance sender. It
        /// is shared by every instance of the type.
        /// </summary>
        public static object senderStatico;

        private string _Codice;
        private string _Descrizione;

        #region COSTRUTTORE
        /// <summary>
        /// GetDB uses this constructor, so objects returned by the static lookups are built without
        /// a sender argument.
        /// </summary>
        public ClsClassiRaggruppamento()
        {
        }

        public ClsClassiRaggruppamento(object sender)
            : base(sender)
        { }
        #endregion COSTRUTTORE

        #region PROPRIETA
        public string Codice
        {
            get { return _Codice; }
            set { _Codice = value; }
        }

        public string Descrizione
        {
            get { return _Descrizione; }
            set { _Descrizione = value; }
        }

        #endregion PROPRIETA

        #region METODI
        /// <summary>
        /// Returns true as soon as the category lookup by this Codice gives a non-null result; the
        /// content of that result is not inspected.
        /// </summary>
        public bool IsInCategoria()
        {
            if (DB.AS_Categorie.GetByCodClasseRaggruppamento(this.Codice) != null)
                return true;

            return false;
        }

        /// <summary>
        /// The lot-header table answers the check directly for this Codice.
        /// </summary>
        public bool IsInLotto()
        {
            return DB.AS_Lotti_Testata.bCodClasseRaggruppamentoUtilizzato(this.Codice);
        }

        /// <summary>
        /// The return value reports whether the lookup ran without an exception, not whether a
        /// match was found. A match goes into classeRaggruppamento, and null means no match. If the
        /// database call itself throws, classeRaggruppamento keeps whatever value the caller passed
        /// in, because the reset below is never reached.
        /// </summary>
        public static bool GetByDescrizione(string Descrizione, ref ClsClassiRaggruppamento classeRaggruppamento)
        {
            string nomeMetodo = "GetByDescrizione";
            string chiamante = GetChiamante(NomeClasse, nomeMetodo);
            try
            {
                DB.AS_ClassiRaggruppamento_Collection oggClasse = DB.AS_ClassiRaggruppamento.GetByDescrizione(Descrizione);
                // Reset before inspecting the result so that an empty collection also leaves the
                // caller with null.
                classeRaggruppamento = null;

                if (oggClasse != null)
                {
                    // When several records share the description, only the first one is used.
                    if (oggClasse.Count > 0)
                        classeRaggruppamento = GetDB(oggClasse[0]);
                }
                else classeRaggruppamento = null;

                return true;
            }
            catch (Exception e)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, e.ToString(), ClsStrutture.enumTipoErrore.modale);
                return false;
            }
        }

        /// <summary>
        /// Returns null both when no record has this key and when an exception occurs. In the
        /// second case the error has already been reported, so callers cannot tell the two apart
        /// from the return value alone.
        /// </summary>
        public static ClsClassiRaggruppamento GetByPk(object codice)
        {
            string nomeMetodo = "GetByPK";
            string chiamante = GetChiamante(NomeClasse, nomeMetodo);
            try
            {
                DB.AS_ClassiRaggruppamento oggClasse = DB.AS_ClassiRaggruppamento.GetByPk(codice);
                if (oggClasse != null)
                    return GetDB(oggClasse);
                else return null;
            }
            catch (Exception e)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, e.ToString(), ClsStrutture.enumTipoErrore.modale); ;
                return null;
            }
        }
        /// <summary>
        /// Returns whatever the database record's Insert returns, or 0 when an exception is caught.
        /// A null record from ValorizzaRecordFormatoFoglioByDB also ends here as an exception.
        /// </summary>
        public int Insert()
        {
            string nomeMetodo = "Insert";
            string chiamante = GetChiamante(NomeClasse, nomeMetodo);
            try
            {
                return this.ValorizzaRecordFormatoFoglioByDB().Insert();
            }
            catch (Exception e)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, e.ToString(), ClsStrutture.enumTipoErrore.modale);
                return 0;
            }
        }
        /// <summary>
        /// Same pattern as Insert. The record is rebuilt from the current Codice and Descrizione,
        /// so the row to update is identified by those values.
        /// </summary>
        public int Update()
        {
            string nomeMetodo = "Update";
            string chiamante = GetChiamante(NomeClasse, nomeMetodo);
            try
            {
                return this.ValorizzaRecordFormatoFoglioByDB().Update();
            }
            catch (Exception e)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, e.ToString(), ClsStrutture.enumTipoErrore.modale);
                return 0;
            }
        }
        /// <summary>
        /// Builds a full record even though only the row identity is needed for the delete, and
        /// returns 0 on a caught exception.
        /// </summary>
        public int Delete()
        {
            string nomeMetodo = "Delete";
            string chiamante = GetChiamante(NomeClasse, nomeMetodo);
            try
            {
                return this.ValorizzaRecordFormatoFoglioByDB().Delete();
            }
            catch (Exception e)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, e.ToString(), ClsStrutture.enumTipoErrore.modale);
                return 0;
            }
        }

        /// <summary>
        /// Copies only Descrizione and Codice into a new record. Any other column of the database
        /// record keeps the value a new object starts with.
        /// </summary>
        private DB.AS_ClassiRaggruppamento ValorizzaRecordFormatoFoglioByDB()
        {
            string nomeMetodo = "ValorizzaRecordFormatoFoglioByDB";
            string chiamante = GetChiamante(NomeClasse, nomeMetodo);
            try
            {
                DB.AS_ClassiRaggruppamento recordFoglio = new DB.AS_ClassiRaggruppamento();
                recordFoglio.Descrizione = this.Descrizione;
                recordFoglio.Codice = this.Codice;

                return recordFoglio;
            }
            catch (Exception e)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, e.ToString(), ClsStrutture.enumTipoErrore.modale);
                return null;
            }
        }

        /// <summary>
        /// Converts every database record with GetDB. TotaleRighePerPaginazione is not set here, so
        /// it stays 0. If the database returns null, the foreach throws and the method reports the
        /// error and returns null.
        /// </summary>
        public static ClsClassiRaggruppamento_Collection GetAllCollection()
        {
            string nomeMetodo = "GetAllCollection";
            string chiamante = GetChiamante(NomeClasse, nomeMetodo);
            try
            {
                DB.AS_ClassiRaggruppamento_Collection oggClasseRagg = DB.AS_ClassiRaggruppamento.GetAllCollection();
                ClsClassiRaggruppamento_Collection collClasseRagg = new ClsClassiRaggruppamento_Collection();
                foreach (DB.AS_ClassiRaggruppamento Item in oggClasseRagg)
                {
                    collClasseRagg.Add(GetDB(Item));
                }

                return collClasseRagg;

            }
            catch (Exception e)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, e.ToString(), ClsStrutture.enumTipoErrore.modale); ;
                return null;
            }
        }

        /// <summary>
        /// Copies Codice and Descrizione into a new instance. A null record throws inside the try
        /// block, so this returns null, and GetAllCollection would then add that null to its list.
        /// </summary>
        private static ClsClassiRaggruppamento GetDB(DB.AS_ClassiRaggruppamento t)
        {
            string nomeMetodo = "GetDB";
            string chiamante = GetChiamante(NomeClasse, nomeMetodo);
            try
            {
                ClsClassiRaggruppamento clsClassiRaggruppamento = new ClsClassiRaggruppamento();

                clsClassiRaggruppamento.Codice = t.Codice;
                clsClassiRaggruppamento.Descrizione = t.Descrizione;

                return clsClassiRaggruppamento;
            }
            catch (Exception e)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, e.ToString(), ClsStrutture.enumTipoErrore.modale); ;
                return null;
            }
        }

        #endregion METODI
    }

    /// <summary>
    /// A list of grouping classes with one extra value for paged views.
    /// </summary>
    [Serializable]
    public class ClsClassiRaggruppamento_Collection: List<ClsClassiRaggruppamento>
    {
        /// <summary>
        /// A total row count kept separately from Count, so one page of items can carry the size of
        /// the whole result.
        /// </summary>
        private int _totaleRighePerPaginazione;

        #region COSTRUTTORE
        public ClsClassiRaggruppamento_Collection() { }
        #endregion COSTRUTTORE
        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }

    /// <summary>
    /// The association of one category with a document-type head (TestaAssociazione), an optional
    /// grouping class, and field-level rows (CorpoAssociazione). It is filled from the database by
    /// ValorizzaClasseAssCategoriaTipoDocumentoByCodice and turned back into database records by
    /// GetOggettiDB.
    /// </summary>
    public class ClsAssCategoriaTipoDocumento : Cls_Base
    {
        private const string NomeClasse = "ClsAssCategoriaTipoDocumento";
        public static object senderStatico;

        private TestaTipoDocumento _testaAssociazione;
        private List<CorpoAssCategoriaTipoDocumento> _corpoAssociazione;
        private ClsClassiRaggruppamento _classeRaggruppamento;

        #region COSTRUTTORE
        /// <summary>
        /// The head and the grouping class start as empty objects sharing this sender.
        /// CorpoAssociazione stays null until it is loaded or assigned, so every reader must check
        /// it for null.
        /// </summary>
        public ClsAssCategoriaTipoDocumento(object senderPerGestore)
            : base(senderPerGestore)
        {
            _classeRaggruppamento = new ClsClassiRaggruppamento(senderPerGestore);
            _testaAssociazione = new TestaTipoDocumento(senderPerGestore);
        }
        #endregion COSTRUTTORE

        #region PROPRIETA
        public TestaTipoDocumento TestaAssociazione
        {
            get { return _testaAssociazione; }
            set { _testaAssociazione = value; }
        }

        public List<CorpoAssCategoriaTipoDocumento> CorpoAssociazione
        {
            get { return _corpoAssociazione; }
            set { _corpoAssociazione = value; }
        }

        public ClsClassiRaggruppamento ClasseRaggruppamento
        {
            get { return _classeRaggruppamento; }
            set { _classeRaggruppamento = value; }
        }
        #endregion PROPRIETA

        #region METODI
        

        /// <summary>
        /// Changes nothing in the database. It clears the document-type side (all TP* values) of
        /// each body row and leaves the category-field (Cat*) values in place. GetOggettiDB would
        /// then write null document-type field codes. Returns true when CorpoAssociazione is null.
        /// </summary>
        public bool EliminaAssociazioniEsistenti()
        {
            this.NomeMetodo = "ValorizzaClasseAssCatagoriaTipoDocumentoByCodice";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (this.CorpoAssociazione != null)
                {
                    foreach (CorpoAssCategoriaTipoDocumento c in this.CorpoAssociazione)
                    {
                        c.TPCampoControlloProgrLottoPrecedenti = false;
                        c.TPCampoRottura = false;
                        c.TPCodCampoTipoDocumento = null;
                        c.TPCodiceMetadatoSolrilin = String.Empty;
                        c.TPCodTipoDocumento = null;
                        c.TPDataFineValiditaDocumenti = false;
                        c.TPDataInizioValiditaDocumenti = false;
                        c.TPDescrizione = String.Empty;
                        c.TPLunghezza = null;
                        c.TPObbligatorio = false;
                        c.TPProgressivoDataA = false;
                        c.TPProgressivoDataDa = false;
                        c.TPProgressivoNumerico = false;
                        c.TPTipo = String.Empty;
                    }
                }

                return true;
            }
            catch (Exception e)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, e.ToString(), ClsStrutture.enumTipoErrore.modale);
                return false;
            }
        }

        /// <summary>
        /// Loads the association for a category code. On success it replaces the head, the grouping
        /// class and the body rows. When the category does not exist, it resets the head and the
        /// grouping class to empty objects, leaves CorpoAssociazione unchanged, and returns false.
        /// </summary>
        public bool ValorizzaClasseAssCategoriaTipoDocumentoByCodice(int iCodiceCategoria)
        {
            this.NomeMetodo = "ValorizzaClasseAssCatagoriaTipoDocumentoByCodice";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // A code of 0 counts as missing. It is reported with the AllineamentoDB error type
                // instead of the modal type used for exceptions.
                if (iCodiceCategoria == 0)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, "Codice categoria nullo.", ClsStrutture.enumTipoErrore.AllineamentoDB);
                    return false;
                }

                DB.AS_Categorie oggClasseDBcategoria = DB.AS_Categorie.GetByPk(iCodiceCategoria);

                if (oggClasseDBcategoria != null)
                {
                    // The head, the grouping class and the body rows are all keyed off the
                    // category record, so all three reflect the same document type.
                    this._testaAssociazione = TestaTipoDocumento.GetByPk(oggClasseDBcategoria.CodTipoDocumento);
                    this._classeRaggruppamento = ClsClassiRaggruppamento.GetByPk(oggClasseDBcategoria.CodClasseRaggruppamento);
                    this._testaAssociazione.senderPerGestore = this;
                    // The grouping class can be null when the category's grouping code finds no
                    // record. Its sender is reassigned only when it is non-null.
                    if (this.ClasseRaggruppamento != null)
                        this._classeRaggruppamento.senderPerGestore = this;

                    // Only rows whose fields map onto this category's document type are returned
                    // (see CorpoAssCategoriaTipoDocumento.GetByPk).
                    this._corpoAssociazione = CorpoAssCategoriaTipoDocumento.GetByPk(iCodiceCategoria, Convert.ToInt32(oggClasseDBcategoria.CodTipoDocumento));

                    return true;
                }
                else
                {
                    _testaAssociazione = new TestaTipoDocumento(senderPerGestore);
                    _classeRaggruppamento = new ClsClassiRaggruppamento(senderPerGestore);

                    return false;
                }

            }
            catch (Exception e)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, e.ToString(), ClsStrutture.enumTipoErrore.modale);
                return false;
            }
        }

        /// <summary>
        /// The reverse of loading: builds a new category record and one category-field record per
        /// body row, without reading the database. There is no try block, so exceptions reach the
        /// caller. TestaAssociazione must be non-null.
        /// </summary>
        public static void GetOggettiDB(int iCodiceCategoria, ClsAssCategoriaTipoDocumento clsAssCategoriaTipoDocumento, out DB.AS_Categorie associazioneCategoria, out List<DB.AS_CampiCategorie> lstAssociazioneCampiCategoria)
        {
            associazioneCategoria = new DB.AS_Categorie();
            associazioneCategoria.CodCategoria = iCodiceCategoria;
            associazioneCategoria.CodTipoDocumento = clsAssCategoriaTipoDocumento.TestaAssociazione.Codice;
            // With no grouping class, CodClasseRaggruppamento keeps the default of a new record.
            if (clsAssCategoriaTipoDocumento.ClasseRaggruppamento != null)
                associazioneCategoria.CodClasseRaggruppamento = clsAssCategoriaTipoDocumento.ClasseRaggruppamento.Codice;

            lstAssociazioneCampiCategoria = new List<DB.AS_CampiCategorie>();
            // A null body gives an empty list rather than null, so callers can always iterate the
            // out list.
            if (clsAssCategoriaTipoDocumento.CorpoAssociazione != null)
            {
                foreach (CorpoAssCategoriaTipoDocumento c in clsAssCategoriaTipoDocumento.CorpoAssociazione)
                {
                    DB.AS_CampiCategorie campoCategoria = new DB.AS_CampiCategorie();
                    // Each row's category field number and document-type field code form the link,
                    // and the category code is taken from the row itself, not from
                    // iCodiceCategoria.
                    campoCategoria.CodCampoCategoria = c.CatNumCampo;
                    campoCategoria.CodCampoTipoDocumento = c.TPCodCampoTipoDocumento;
                    campoCategoria.CodCategoria = c.CatCodCategoria;

                    lstAssociazioneCampiCategoria.Add(campoCategoria);
                }
            }
        }        
        #endregion METODI
    }
    
    /// <summary>
    /// One row pairing a category field (Cat* properties, from CorpoCategoria) with the
    /// document-type field it is linked to (TP* properties, from CorpoTipoDocumento).
    /// </summary>
    public class CorpoAssCategoriaTipoDocumento : Cls_Base
    {
        private const string NomeClasse = "CorpoAssCategoriaTipoDocumento";
        public static object senderStatico;

        #region CAMPI PRIVATI
        /// <summary>
        /// Category-side values, copied from CorpoCategoria in GetByPk.
        /// </summary>
        private int? catCodcategoria;
        private int? catNumCampo;
        private int? catPosizione;
        private int? catCodTabella;
        private int? catCodCampo;
        private int? catCodGruppo;
        private string catNome;
        private string catTipo;
        private short? catLunghezza;
        private bool catChiavePrimaria;
        private string catValDefault;
        private bool catCampoAggiuntivo;
        private string catDescrizione;
        private bool catUnivoco;
        private bool catObbligatorio;
        private bool catVisibile;
        private bool catCampoDiSistema;
        private string catMetadato;
        private string catTabellaBaseProvenienza;
        private bool catNascondiAdUtente;
        /// <summary>
        /// Document-type-side values, filled in GetByPk only when a link to a document-type field
        /// exists. EliminaAssociazioniEsistenti clears them.
        /// </summary>
        private int? _tpCodTipoDocumento;
        private int? _tpCodCampo;
        private string _tpDescrizione;
        private string _tpTipo;
        private short? _tpLunghezza;
        private bool _tpProgressivoNumerico;
        private bool _tpProgressivoDataDa;
        private bool _tpProgressivoDataA;
        private bool _tpCampoRottura;
        private bool _tpObbligatorio;
        private bool _tpCampoControlloProgrLottoPrecedenti;
        private string _tpCodiceMetadatoSolrilin;
        private bool _tpDataInizioValiditaDocumenti;
        private bool _tpDataFineValiditaDocumenti;
        #endregion

        #region COSTRUTTORE
        /// <summary>
        /// Sets senderPerGestore again after the base constructor, so this instance's error reports
        /// go to the given sender. GetByPk passes null.
        /// </summary>
        public CorpoAssCategoriaTipoDocumento(object sender)
            : base(sender)
        {
            this.senderPerGestore = sender;
        }
        #endregion COSTRUTTORE

        #region PROPRIETA
        public int? CatCodCategoria
        {
            get { return catCodcategoria; }
            set { catCodcategoria = value; }
        }
        public int? CatNumCampo
        {
            get { return catNumCampo; }
            set { catNumCampo = value; }
        }
        public int? CatPosizione
        {
            get { return catPosizione; }
            set { catPosizione = value; }
        }
        public int? CatCodTabella
        {
            get { return catCodTabella; }
            set { catCodTabella = value; }
        }
        public int? CatCodCampo
        {
            get { return catCodCampo; }
            set { catCodCampo = value; }
        }
        public int? CatCodGruppo
        {
            get { return catCodGruppo; }
            set { catCodGruppo = value; }
        }
        public string CatNome
        {
            get { return catNome; }
            set { catNome = value; }
        }
        public string CatTipo
        {
            get { return catTipo; }
            set { catTipo = value; }
        }
        public short? CatLunghezza
        {
            get { return catLunghezza; }
            set { catLunghezza = value; }
        }
        public bool CatChiavePrimaria
        {
            get { return catChiavePrimaria; }
            set { catChiavePrimaria = value; }
        }
        public string CatValDefault
        {
            get { return catValDefault; }
            set { catValDefault = value; }
        }
        public bool CatCampoAggiuntivo
        {
            get { return catCampoAggiuntivo; }
            set { catCampoAggiuntivo = value; }
        }
        public string CatDescrizione
        {
            get { return catDescrizione; }
            set { catDescrizione = value; }
        }
        public bool CatUnivoco
        {
            get { return catUnivoco; }
            set { catUnivoco = value; }
        }
        public bool CatObbligatorio
        {
            get { return catObbligatorio; }
            set { catObbligatorio = value; }
        }
        public bool CatVisibile
        {
            get { return catVisibile; }
            set { catVisibile = value; }
        }
        public bool CatCampoDiSistema
        {
            get { return catCampoDiSistema; }
            set { catCampoDiSistema = value; }
        }
        public string CatMetadato
        {
            get { return catMetadato; }
            set { catMetadato = value; }
        }
        public string CatTabellaBaseProvenienza
        {
            get { return catTabellaBaseProvenienza; }
            set { catTabellaBaseProvenienza = value; }
        }
        public bool CatNascondiAdUtente
        {
            get { return catNascondiAdUtente; }
            set { catNascondiAdUtente = value; }
        }
        public int? TPCodTipoDocumento
        {
            get { return _tpCodTipoDocumento; }
            set { _tpCodTipoDocumento = value; }
        }
        /// <summary>
        /// Backed by _tpCodCampo. It holds the document-type field code taken from the
        /// AS_CampiCategorie link, and GetOggettiDB writes it back as CodCampoTipoDocumento.
        /// </summary>
        public int? TPCodCampoTipoDocumento
        {
            get { return _tpCodCampo; }
            set { _tpCodCampo = value; }
        }
        public string TPDescrizione
        {
            get { return _tpDescrizione; }
            set { _tpDescrizione = value; }
        }
        public string TPTipo
        {
            get { return _tpTipo; }
            set { _tpTipo = value; }
        }
        public short? TPLunghezza
        {
            get { return _tpLunghezza; }
            set { _tpLunghezza = value; }
        }
        public bool TPProgressivoNumerico
        {
            get { return _tpProgressivoNumerico; }
            set { _tpProgressivoNumerico = value; }
        }
        public bool TPProgressivoDataDa
        {
            get { return _tpProgressivoDataDa; }
            set { _tpProgressivoDataDa = value; }
        }
        public bool TPProgressivoDataA
        {
            get { return _tpProgressivoDataA; }
            set { _tpProgressivoDataA = value; }
        }
        public bool TPCampoRottura
        {
            get { return _tpCampoRottura; }
            set { _tpCampoRottura = value; }
        }
        public bool TPObbligatorio
        {
            get { return _tpObbligatorio; }
            set { _tpObbligatorio = value; }
        }
        public bool TPCampoControlloProgrLottoPrecedenti
        {
            get { return _tpCampoControlloProgrLottoPrecedenti; }
            set { _tpCampoControlloProgrLottoPrecedenti = value; }
        }
        public string TPCodiceMetadatoSolrilin
        {
            get { return _tpCodiceMetadatoSolrilin; }
            set { _tpCodiceMetadatoSolrilin = value; }
        }
        public bool TPDataInizioValiditaDocumenti
        {
            get { return _tpDataInizioValiditaDocumenti; }
            set { _tpDataInizioValiditaDocumenti = value; }
        }
        public bool TPDataFineValiditaDocumenti
        {
            get { return _tpDataFineValiditaDocumenti; }
            set { _tpDataFineValiditaDocumenti = value; }
        }
        #endregion PROPRIETA

        #region METODI
        /// <summary>
        /// For each field of the category, copies the Cat* values and adds the row only when three
        /// checks pass. The field's category must have document type iTipoDocumento, a
        /// category-field link must exist, and the linked document-type field must exist. Unlinked
        /// fields are dropped, not returned with empty TP* values. Example: a category with fields
        /// 1, 2 and 3, where only 1 and 3 are linked, gives two rows. The category record is read
        /// once per field.
        /// </summary>
        public static List<CorpoAssCategoriaTipoDocumento> GetByPk(int iCodiceCategoria, int iTipoDocumento)
        {
            string nomeMetodo = "GetByPk";
            string chiamante = GetChiamante(NomeClasse, nomeMetodo);
            try
            {
                List<CorpoCategoria> lstOggClasseCorpoCategoria = CorpoCategoria.GetByCodice(iCodiceCategoria).ToList();
                List<CorpoAssCategoriaTipoDocumento> lstCorpoAssCategoriaTipoDocumento = new List<CorpoAssCategoriaTipoDocumento>();
                foreach (CorpoCategoria Item in lstOggClasseCorpoCategoria)
                {
                    // Rows are created with a null sender, so their own error reports have no
                    // sender.
                    CorpoAssCategoriaTipoDocumento objCorpoAssCategoriaTipoDocumento = new CorpoAssCategoriaTipoDocumento(null);
                    objCorpoAssCategoriaTipoDocumento.CatCampoAggiuntivo = Item.CampoAggiuntivo;
                    objCorpoAssCategoriaTipoDocumento.CatCampoDiSistema = Item.CampoDiSistema;
                    objCorpoAssCategoriaTipoDocumento.CatChiavePrimaria = Item.ChiavePrimaria;
                    objCorpoAssCategoriaTipoDocumento.CatCodCampo = Item.CodCampo;
                    objCorpoAssCategoriaTipoDocumento.CatCodCategoria = Item.CodCategoria;
                    objCorpoAssCategoriaTipoDocumento.CatCodGruppo = Item.CodGruppo;
                    objCorpoAssCategoriaTipoDocumento.CatCodTabella = Item.CodTabella;
                    objCorpoAssCategoriaTipoDocumento.CatDescrizione = Item.Descrizione;
                    objCorpoAssCategoriaTipoDocumento.CatLunghezza = Item.Lunghezza;
                    objCorpoAssCategoriaTipoDocumento.CatMetadato = Item.Metadato;
                    objCorpoAssCategoriaTipoDocumento.CatNascondiAdUtente = Item.NascondiAdUtente;
                    objCorpoAssCategoriaTipoDocumento.CatNome = Item.Nome;
                    objCorpoAssCategoriaTipoDocumento.CatNumCampo = Item.NumCampo;
                    objCorpoAssCategoriaTipoDocumento.CatObbligatorio = Item.Obbligatorio;
                    objCorpoAssCategoriaTipoDocumento.CatPosizione = Item.Posizione;
                    objCorpoAssCategoriaTipoDocumento.CatTipo = Item.Tipo;
                    objCorpoAssCategoriaTipoDocumento.CatUnivoco = Item.Univoco;
                    objCorpoAssCategoriaTipoDocumento.CatValDefault = Item.ValDefault;
                    objCorpoAssCategoriaTipoDocumento.CatVisibile = Item.Visibile;
                    // If the category lookup returns null, reading CodTipoDocumento throws, and
                    // the whole method reports the error and returns null instead of a partial
                    // list.
                    if (DB.AS_Categorie.GetByPk(Item.CodCategoria).CodTipoDocumento == iTipoDocumento)
                    {
                        DB.AS_CampiCategorie oggClasseAs_CampiCategorie = DB.AS_CampiCategorie.GetByCategoriaNumCampo(Item.CodCategoria, Item.NumCampo);
                        if (oggClasseAs_CampiCategorie != null)
                        {
                            // The link's document-type field code is converted to int to look up
                            // the field within iTipoDocumento.
                            CorpoTipoDocumento oggClasseCorpoTipoDocumento = CorpoTipoDocumento.GetByPk(iTipoDocumento, Convert.ToInt32(oggClasseAs_CampiCategorie.CodCampoTipoDocumento));
                            if (oggClasseCorpoTipoDocumento != null)
                            {
                                objCorpoAssCategoriaTipoDocumento.TPCampoControlloProgrLottoPrecedenti = oggClasseCorpoTipoDocumento.CampoControlloProgrLottoPrecedenti;
                                objCorpoAssCategoriaTipoDocumento.TPCampoRottura = oggClasseCorpoTipoDocumento.CampoRottura;
                                // The field code comes from the link record, not from the
                                // document-type field object, so it matches what GetOggettiDB
                                // later saves.
                                objCorpoAssCategoriaTipoDocumento.TPCodCampoTipoDocumento = oggClasseAs_CampiCategorie.CodCampoTipoDocumento;
                                objCorpoAssCategoriaTipoDocumento.TPCodiceMetadatoSolrilin = oggClasseCorpoTipoDocumento.CodiceMetadatoSolrilin;
                                objCorpoAssCategoriaTipoDocumento.TPCodTipoDocumento = oggClasseCorpoTipoDocumento.CodTipoDocumento;
                                objCorpoAssCategoriaTipoDocumento.TPDataFineValiditaDocumenti = oggClasseCorpoTipoDocumento.DataFineValiditaDocumenti;
                                objCorpoAssCategoriaTipoDocumento.TPDataInizioValiditaDocumenti = oggClasseCorpoTipoDocumento.DataInizioValiditaDocumenti;
                                objCorpoAssCategoriaTipoDocumento.TPDescrizione = oggClasseCorpoTipoDocumento.Descrizione;
                                objCorpoAssCategoriaTipoDocumento.TPLunghezza = oggClasseCorpoTipoDocumento.Lunghezza;
                                objCorpoAssCategoriaTipoDocumento.TPObbligatorio = oggClasseCorpoTipoDocumento.Obbligatorio;
                                objCorpoAssCategoriaTipoDocumento.TPProgressivoDataA = oggClasseCorpoTipoDocumento.ProgressivoDataA;
                                objCorpoAssCategoriaTipoDocumento.TPProgressivoDataDa = oggClasseCorpoTipoDocumento.ProgressivoDataDa;
                                objCorpoAssCategoriaTipoDocumento.TPProgressivoNumerico = oggClasseCorpoTipoDocumento.ProgressivoNumerico;
                                objCorpoAssCategoriaTipoDocumento.TPTipo = oggClasseCorpoTipoDocumento.Tipo;
                                lstCorpoAssCategoriaTipoDocumento.Add(objCorpoAssCategoriaTipoDocumento);
                            }
                        }
                    }
                }
                return lstCorpoAssCategoriaTipoDocumento;
            }
            catch (Exception e)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, e.ToString(), ClsStrutture.enumTipoErrore.modale); ;
                return null;
            }
        }
        /// <summary>
        /// Changes the passed CorpoCategoria objects in place and does not touch this instance or
        /// the database. Each field is marked as an additional field with no system flag, no
        /// primary-key flag, and no source table, column or group. A null list throws, and the
        /// error is reported with false returned.
        /// </summary>
        public bool AggiungiCorpoByCorpoCategoria(List<CorpoCategoria> lstCorpoCampiPersonalizzati)
        {
            string nomeMetodo = "AggiungiCorpoByCampiPersonalizzati";
            string chiamante = GetChiamante(NomeClasse, nomeMetodo);
            try
            {
                foreach (CorpoCategoria c in lstCorpoCampiPersonalizzati)
                {
                    c.CampoAggiuntivo = true;
                    c.CampoDiSistema = false;
                    c.ChiavePrimaria = false;
                    c.CodCampo = null;
                    c.CodGruppo = null;
                    c.CodTabella = null;
                    c.TabellaBaseProvenienza = string.Empty;
                }
                return true;
            }
            catch (Exception e)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, e.ToString(), ClsStrutture.enumTipoErrore.modale);
                return false;
            }
        }
        #endregion METODI
    }

    /// <summary>
    /// One barcode mapping head with its body rows. GetBarcodeMappatura loads them per category,
    /// and GetBarcodeMappaturaDB turns a list back into database head and body records.
    /// </summary>
    public class ClsBarcodeMappatura : Cls_Base
    {
        private const string NomeClasse = "ClsBarcodeMappatura";
        public static object senderStatico;

        private TestaMappaturaBarcode testaMappaBarcode;
        private CorpoMappaturaBarcode_Collection corpoMappaBarcode;

        #region COSTRUTTORE
        /// <summary>
        /// Unlike the constructor with a sender, this one leaves the head null.
        /// </summary>
        public ClsBarcodeMappatura()
        {
        }

        public ClsBarcodeMappatura(object sender)
            : base(sender)
        {
            this.senderPerGestore = sender;
            this.testaMappaBarcode = new TestaMappaturaBarcode(sender);
            // The body stays null until it is loaded or assigned. GetListCorpoDB would report an
            // error and give null for a null body.
            this.corpoMappaBarcode = null;
        }
        #endregion COSTRUTTORE

        #region PROPRIETA
        public TestaMappaturaBarcode TestaMappaBarcode
        {
            get { return testaMappaBarcode; }
            set { testaMappaBarcode = value; }
        }

        public CorpoMappaturaBarcode_Collection CorpoMappaBarcode
        {
            get { return corpoMappaBarcode; }
            set { corpoMappaBarcode = value; }
        }

        #endregion PROPRIETA

        /// <summary>
        /// A category code of 0 returns null, while a category with no heads returns an empty list.
        /// For each head, its body rows are loaded by category and head code and wrapped in a new
        /// object. Example: a category with heads 1 and 2 yields two objects, each holding its own
        /// body rows.
        /// </summary>
        public static List<ClsBarcodeMappatura> GetBarcodeMappatura(int iCodiceCategoria)
        {
            string nomeMetodo = "GetBarcodeMappatura";
            string chiamante = GetChiamante(NomeClasse, nomeMetodo);
            try
            {
                if (iCodiceCategoria == 0)
                    return null;

                List<ClsBarcodeMappatura> lst = new List<ClsBarcodeMappatura>();

                TestaMappaturaBarcode_Collection test = TestaMappaturaBarcode.GetByCategoria(iCodiceCategoria);
                if (test != null)
                {
                    foreach (TestaMappaturaBarcode t in test)
                    {
                        CorpoMappaturaBarcode_Collection corpo = CorpoMappaturaBarcode.GetByCategoriaTestata(iCodiceCategoria, Convert.ToInt32(t.Codice));
                        ClsBarcodeMappatura tmp = new ClsBarcodeMappatura(senderStatico);
                        tmp.TestaMappaBarcode = t;
                        tmp.CorpoMappaBarcode = corpo;
                        lst.Add(tmp);
                    }
                }
                return lst;
            }
            catch (Exception e)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, e.ToString(), ClsStrutture.enumTipoErrore.modale);
                return null;
            }
        }

        /// <summary>
        /// A fixed map from the type code stored on a body row to its display label. A new
        /// dictionary is built on every call, so callers may change it freely.
        /// </summary>
        public static Dictionary<string, string> GetValoriTipoBarcode()
        {
            string nomeMetodo = "GetValoriTipoBarcode";
            string chiamante = GetChiamante(NomeClasse, nomeMetodo);
            try
            {
                Dictionary<string, string> listaElementi = new Dictionary<string, string>();
                listaElementi.Add("A", "Attributo");
                listaElementi.Add("C", "Costante");
                return listaElementi;
            }
            catch (Exception e)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, e.ToString(), ClsStrutture.enumTipoErrore.modale);
                return null;
            }
        }

        /// <summary>
        /// Converts each mapping into a database head and its body records. UltimoNuovo is shared
        /// across the loop, so new heads in one call get consecutive codes. Each head's body rows
        /// are stamped with the code that head ends up with, so new heads and their rows agree. A
        /// null head from GetTestaDB throws here, and the whole call then returns null.
        /// </summary>
        public static List<DB.ClsBarcodeMappatura> GetBarcodeMappaturaDB(int iCodiceCategoria, List<ClsBarcodeMappatura> list)
        {
            string nomeMetodo = "GetBarcodeMappaturaDB";
            string chiamante = GetChiamante(NomeClasse, nomeMetodo);
            try
            {
                List<DB.ClsBarcodeMappatura> lst = new List<DB.ClsBarcodeMappatura>();
                // 0 means no new head code has been assigned yet in this call.
                int UltimoNuovo = 0;

                if (list != null)
                {
                    foreach (ClsBarcodeMappatura objTm in list)
                    {
                        DB.ClsBarcodeMappatura tm = new DB.ClsBarcodeMappatura();
                        tm.TestaDB = GetTestaDB(objTm.TestaMappaBarcode, ref UltimoNuovo);
                        tm.LstCorpoDB = GetListCorpoDB(objTm.CorpoMappaBarcode, Convert.ToInt32(tm.TestaDB.Codice));
                        lst.Add(tm);
                    }
                }
                return lst;
            }
            catch (Exception e)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, e.ToString(), ClsStrutture.enumTipoErrore.modale);
                return null;
            }
        }

        /// <summary>
        /// Maps each body row with the given head code. A null collection throws inside the try
        /// block, so this returns null and the caller stores a null body list.
        /// </summary>
        private static DB.Barcode_MappaturaCorpo_Collection GetListCorpoDB(CorpoMappaturaBarcode_Collection corpoMappaturaBarcode_Collection, int codiceTesta)
        {
            string nomeMetodo = "GetListCorpoDB";
            string chiamante = GetChiamante(NomeClasse, nomeMetodo);
            try
            {
                DB.Barcode_MappaturaCorpo_Collection coll = new DB.Barcode_MappaturaCorpo_Collection();

                foreach (CorpoMappaturaBarcode corpo in corpoMappaturaBarcode_Collection)
                {
                    DB.Barcode_MappaturaCorpo d = GetCorpoDB(corpo, codiceTesta);
                    coll.Add(d);
                }

                return coll;
            }
            catch (Exception e)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, e.ToString(), ClsStrutture.enumTipoErrore.modale);
                return null;
            }
        }

        /// <summary>
        /// CodiceTestaMappatura comes from codiceTesta and not from the row. A row under a newly
        /// numbered head therefore points to that head's new code.
        /// </summary>
        private static DB.Barcode_MappaturaCorpo GetCorpoDB(CorpoMappaturaBarcode corpo, int codiceTesta)
        {
            string nomeMetodo = "GetCorpoDB";
            string chiamante = GetChiamante(NomeClasse, nomeMetodo);
            try
            {
                DB.Barcode_MappaturaCorpo objDb = new DB.Barcode_MappaturaCorpo();

                objDb.CodCampo = corpo.CodCampo;
                objDb.CodCategoria = corpo.CodCategoria;
                objDb.CodiceTestaMappatura = codiceTesta;
                objDb.Inizio = corpo.Inizio;
                objDb.Lunghezza = corpo.Lunghezza;
                objDb.Note = corpo.Note;
                objDb.Progressivo = corpo.Progressivo;
                objDb.TipoDato = corpo.TipoDato;
                objDb.Valore = corpo.Valore;

                return objDb;
            }
            catch (Exception e)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, e.ToString(), ClsStrutture.enumTipoErrore.modale);
                return null;
            }
        }

        /// <summary>
        /// A head whose Codice is null or 0 counts as new and gets a code; other heads keep their
        /// own. The first new head in a call takes the database maximum plus 1, and later ones take
        /// the previous new code plus 1, so the maximum is read at most once per call. Example:
        /// maximum 10 and heads (4, new, new) give 4, 11 and 12, with UltimoNuovo ending at 12.
        /// </summary>
        private static DB.Barcode_MappaturaTesta GetTestaDB(TestaMappaturaBarcode testaMappaturaBarcode, ref int UltimoNuovo)
        {
            string nomeMetodo = "GetTestaDB";
            string chiamante = GetChiamante(NomeClasse, nomeMetodo);
            try
            {
                DB.Barcode_MappaturaTesta objDb = new DB.Barcode_MappaturaTesta();

                objDb.CodCategoria = testaMappaturaBarcode.CodCategoria;

                if (testaMappaturaBarcode.Codice == null || testaMappaturaBarcode.Codice == 0)
                {
                    if (UltimoNuovo == 0)
                        objDb.Codice = DB.Barcode_MappaturaTesta.GetMaxDB() + 1;
                    else
                        objDb.Codice = UltimoNuovo + 1;
                    // Stores the code just assigned so the next new head in the same call
                    // continues from it.
                    UltimoNuovo = objDb.Codice.Value;
                }
                else
                    objDb.Codice = testaMappaturaBarcode.Codice;

                objDb.Descrizione = testaMappaturaBarcode.Descrizione;                

                return objDb;
            }
            catch (Exception e)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, e.ToString(), ClsStrutture.enumTipoErrore.modale);
                return null;
            }
        }

        /// <summary>
        /// Collects delete commands for the head's body rows first and then for the head, and runs
        /// them all in one transaction. The body rows are therefore removed before their head, and
        /// either all deletes apply or none do. When nothing is found, an empty command collection
        /// is executed.
        /// </summary>
        public bool EliminaMappaturaByCategoria(int codiceCategoria, int codiceTestaMapp)
        {
            string nomeMetodo = "EliminaMappaturaByCategoria";
            string chiamante = GetChiamante(NomeClasse, nomeMetodo);
            // Starts true and is set to false only in the catch block, so any exception, including
            // a failed transaction, returns false.
            bool iRet = true;
            try
            {
                TnetSqlCommandCollection collCmd = new TnetSqlCommandCollection();
                DB.Barcode_MappaturaCorpo_Collection coll = DB.Barcode_MappaturaCorpo.GetByCategoriaTestata(codiceTestaMapp, codiceCategoria);

                if (coll != null)
                {
                    foreach (DB.Barcode_MappaturaCorpo c in coll)
                    {
                        collCmd.AddCommand(c.GetDeleteCommand());
                    }
                }

                DB.Barcode_MappaturaTesta testa = DB.Barcode_MappaturaTesta.GetByPk(codiceTestaMapp);

                if (testa != null)
                {
                    collCmd.AddCommand(testa.GetDeleteCommand());
                }

                // One transaction for every collected command, so body and head deletions are
                // committed together.
                TnetSql.ExecuteTransaction(collCmd);
            }
            catch (Exception e)
            {
                iRet = false;
                ClsGestioneMessaggi.GeneraErrore(nomeMetodo, chiamante, e.ToString(), ClsStrutture.enumTipoErrore.modale);
            }
            return iRet;
        }
    }
}
