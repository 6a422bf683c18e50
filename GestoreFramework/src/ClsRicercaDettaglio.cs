/*
 * Represents one condition of a saved search, linked to a search header by IdTestataRicerca, and
 * maps it to and from DB.RicercaDettaglio. Tipo decides which fields matter: "M" needs a metadata
 * name, "S" a system field name and "C" a category list. Valida checks those fields and, through
 * VerificaFiltroValori and CoerenzaValoriTipo, checks that the operator and values suit the data
 * type of the chosen metadata or system field. Insert and Update validate with bElaborazione
 * false, which checks only the names; the value checks run only when a caller passes true on a
 * selected condition. The deleted and selected flags exist only in memory and are never written to
 * the record.
 */
using System;
using System.Web;
using System.Runtime.Caching;
using DB;
using GestoreMessaggi;
using Utility;

namespace GestoreFramework
{
    public class ClsRicercaDettaglio : Cls_Base
    {
        /// <summary>
        /// Tipo values compared in Valida and VerificaFiltroValori. Any other Tipo, null included,
        /// passes validation with no checks.
        /// </summary>
        public const string TIPO_FILTRO_METADATO = "M";
        public const string TIPO_FILTRO_SISTEMA = "S";
        public const string TIPO_FILTRO_CATEGORIA = "C";

        /// <summary>
        /// Short aliases of the three Tipo constants, for use as Tipo_Ricerca.M, Tipo_Ricerca.S and
        /// Tipo_Ricerca.C.
        /// </summary>
        public static class Tipo_Ricerca
        {
            public const string M = TIPO_FILTRO_METADATO;
            public const string S = TIPO_FILTRO_SISTEMA;
            public const string C = TIPO_FILTRO_CATEGORIA;
        }

        /// <summary>
        /// Static sender shared by all instances; GetDB and GetByTestata report their errors
        /// against it.
        /// </summary>
        public static object senderStatico;
        private const string NomeClasse = "ClsRicercaDettaglio";
        #region Costruttori
        public ClsRicercaDettaglio()
            : base() { }
        public ClsRicercaDettaglio(object sender) : base(sender) { }
        #endregion
        /// <summary>
        /// Nullable, and copied unchanged in both directions, so a null value reaches the record as
        /// null.
        /// </summary>
        public int? IdProgressivo { get; set; }
        public int? IdTestataRicerca { get; set; }
        public string Tipo { get; set; }
        public string NomeMetadato { get; set; }
        public string ElencoCategorie { get; set; }
        public string NomeCampoSistema { get; set; }
        public string Operatore { get; set; }
        public string ValoreRicerca1 { get; set; }
        public string ValoreRicerca2 { get; set; }
        /// <summary>
        /// GetDB sets this to false and it is never copied to the record; nothing in this class
        /// reads it.
        /// </summary>
        public bool deleted { get; set; }
        /// <summary>
        /// Defaults to false and is never loaded or saved. VerificaFiltroValori checks values only
        /// when this is true.
        /// </summary>
        public bool selected { get; set; }
        #region Metodi di class

        /// <summary>
        /// Copies the nine persisted fields and sets deleted to false; selected keeps its default
        /// of false. A null db throws, is reported as fatal and yields null.
        /// </summary>
        private static ClsRicercaDettaglio GetDB(DB.RicercaDettaglio db)
        {
            const string NomeFunzione = "GetDB"; string NomeMetodoPerAspect = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                ClsRicercaDettaglio cls = new ClsRicercaDettaglio()
                {
                    IdProgressivo = db.IdProgressivo,
                    IdTestataRicerca = db.IdTestataRicerca,
                    Tipo = db.Tipo,
                    NomeMetadato = db.NomeMetadato,
                    ElencoCategorie = db.ElencoCategorie,
                    NomeCampoSistema = db.NomeCampoSistema,
                    Operatore = db.Operatore,
                    ValoreRicerca1 = db.ValoreRicerca1,
                    ValoreRicerca2 = db.ValoreRicerca2,
                    deleted = false
                   
                };
                return cls;
            }
            catch (Exception e)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, NomeMetodoPerAspect, e.ToString(), ClsStrutture.enumTipoErrore.Fatale);
                return null;
            }
        }
        /// <summary>
        /// Builds the record for Insert, Update and Delete from the nine persisted fields, leaving
        /// out deleted and selected.
        /// </summary>
        private DB.RicercaDettaglio ValorizzaRecordByDB()
        {
            const string NomeFunzione = "ValorizzaRecordByDB"; string NomeMetodoPerAspect = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                DB.RicercaDettaglio rec = new DB.RicercaDettaglio()
                {
                    IdProgressivo = IdProgressivo,
                    IdTestataRicerca = IdTestataRicerca,
                    Tipo = Tipo,
                    NomeMetadato = NomeMetadato,
                    ElencoCategorie = ElencoCategorie,
                    NomeCampoSistema = NomeCampoSistema,
                    Operatore = Operatore,
                    ValoreRicerca1 = ValoreRicerca1,
                    ValoreRicerca2 = ValoreRicerca2,
                  
                };
                return rec;
            }
            catch (Exception e)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, NomeMetodoPerAspect, e.ToString(), ClsStrutture.enumTipoErrore.Fatale);
                return null;
            }
        }
        
       
        /// <summary>
        /// Validates with bElaborazione false, so a category condition with no categories, or a
        /// metadata or system condition with no operator or values, is still inserted. Returns the
        /// record's Insert result, or -1.
        /// </summary>
        public int Insert()
        {
            const string nomeFunzione = "Insert";
            string strNomeFunzioneChiamante = Cls_Base.GetChiamante(NomeClasse, nomeFunzione);
            try
            {
                if (!this.Valida(false))
                    return -1;
                return this.ValorizzaRecordByDB().Insert(); 
            }
            catch (Exception e)
            {
                ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, strNomeFunzioneChiamante, e.ToString(), ClsStrutture.enumTipoErrore.Fatale);
                return -1;
            }
        }
        
        /// <summary>
        /// Uses the same validation as Insert. Returns the record's Update result, or -1 when
        /// validation fails or an exception is caught.
        /// </summary>
        public int Update()
        {
            const string nomeFunzione = "Update";
            string strNomeFunzioneChiamante = Cls_Base.GetChiamante(NomeClasse, nomeFunzione);
            try
            {
                if (!this.Valida(false))
                    return -1;
                return this.ValorizzaRecordByDB().Update();
            }
            catch (Exception e)
            {
                ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, strNomeFunzioneChiamante, e.ToString(), ClsStrutture.enumTipoErrore.Fatale);
                return -1;
            }
        }
        /// <summary>
        /// Runs no validation before deleting. Returns the record's Delete result, or -1 on a
        /// caught exception.
        /// </summary>
        public int Delete()
        {
            const string nomeFunzione = "Delete";
            string strNomeFunzioneChiamante = Cls_Base.GetChiamante(NomeClasse, nomeFunzione);
            try
            {
                return this.ValorizzaRecordByDB().Delete(); 
            }
            catch (Exception e)
            {
                ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, strNomeFunzioneChiamante, e.ToString(), ClsStrutture.enumTipoErrore.Fatale);
                return -1;
            }
        }
        /// <summary>
        /// Raises a fatal error with a message and returns false at the first failed check.
        /// Category conditions are checked only when bElaborazione is true, and ElencoCategorie
        /// must then be neither null, empty nor only spaces. Metadata and system conditions always
        /// need their name and then go on to VerificaFiltroValori.
        /// </summary>
        public bool Valida(bool bElaborazione)
        {
            const string nomeFunzione = "Valida";
            string strNomeFunzioneChiamante = Cls_Base.GetChiamante(NomeClasse, nomeFunzione);
            try
            {
                if (this.Tipo == TIPO_FILTRO_CATEGORIA)
                {
                    if (bElaborazione)
                    {
                        if (string.IsNullOrEmpty(this.ElencoCategorie))
                        {
                            ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, strNomeFunzioneChiamante, "Attenzione si è scelto un filtro di tipo categoria ma non si sono valorizzate le categorie.", ClsStrutture.enumTipoErrore.Fatale);
                            return false;
                        }
                        // Trim runs only after the IsNullOrEmpty check above, because Trim on null
                        // would throw. This second test catches values such as "   ".
                        if (this.ElencoCategorie.Trim() == string.Empty)
                        {
                            ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, strNomeFunzioneChiamante, "Attenzione si è scelto un filtro di tipo categoria ma non si sono valorizzate le categorie.", ClsStrutture.enumTipoErrore.Fatale);
                            return false;
                        }
                    }
                }
                if (this.Tipo == TIPO_FILTRO_METADATO)
                {
                    if (string.IsNullOrEmpty(this.NomeMetadato))
                    {
                        ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, strNomeFunzioneChiamante, "Attenzione si è scelto un filtro di tipo metadato  ma non si è selezionato il metadato.", ClsStrutture.enumTipoErrore.Fatale);
                        return false;
                    }
                    if(!this.VerificaFiltroValori(bElaborazione))
                        return false;
                }
                if (this.Tipo == TIPO_FILTRO_SISTEMA)
                {
                    if (string.IsNullOrEmpty(this.NomeCampoSistema))
                    {
                        ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, strNomeFunzioneChiamante, "Attenzione si è scelto un filtro di tipo campo sistema  ma non si è selezionato il campo di sistema.", ClsStrutture.enumTipoErrore.Fatale);
                        return false;
                    }
                    if (!this.VerificaFiltroValori(bElaborazione))
                        return false;
                }
                
                return true;
            }
            catch (Exception e)
            {
                ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, strNomeFunzioneChiamante, e.ToString(), ClsStrutture.enumTipoErrore.Fatale);
                return false;
            }
        }
        /// <summary>
        /// Does nothing and returns true unless bElaborazione and selected are both true. It then
        /// takes the data type from the ClsMetadato found by NomeMetadato for "M", or from
        /// Utility.Tipo.GetTipoCampoSistema for "S". It requires a non-blank operator and a
        /// non-empty first value that fits that type. For example, an integer field with Operatore
        /// "da", ValoreRicerca1 "10" and ValoreRicerca2 "x" passes on the first value and fails on
        /// the second.
        /// </summary>
        private bool VerificaFiltroValori(bool bElaborazione)
        {
            const string nomeFunzione = "VerificaFiltroValori";
            string strNomeFunzioneChiamante = Cls_Base.GetChiamante(NomeClasse, nomeFunzione);
            try
            {
                if (bElaborazione && this.selected)
                {
                    string strTipoDato = "";
                    if (this.Tipo == TIPO_FILTRO_METADATO)
                    {
                        ClsMetadato clsMetadato = ClsMetadato.GetByPK(this.NomeMetadato);
                        if (clsMetadato == null)
                        {
                            ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, strNomeFunzioneChiamante, "Attenzione si è scelto un filtro di tipo metadato  ma il metadato non è esistene.", ClsStrutture.enumTipoErrore.Fatale);
                            return false;
                        }
                        else
                            strTipoDato = clsMetadato.Tipo;
                    }
                    if (this.Tipo == TIPO_FILTRO_SISTEMA)
                        strTipoDato = Utility.Tipo.GetTipoCampoSistema(this.NomeCampoSistema);
                    // Uses IsNullOrWhiteSpace, so an operator of only spaces is rejected.
                    // ValoreRicerca1 below uses IsNullOrEmpty, so "  " gets past it and only the
                    // type check can stop it.
                    if (string.IsNullOrWhiteSpace(this.Operatore))
                    {
                        ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, strNomeFunzioneChiamante, "Attenzione si è scelto un filtro di tipo metadato  ma non si è selezionato l'operatore del filtro.", ClsStrutture.enumTipoErrore.Fatale);
                        return false;
                    }
                    if (string.IsNullOrEmpty(this.ValoreRicerca1))
                    {
                        ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, strNomeFunzioneChiamante, "Attenzione si è scelto un filtro di tipo metadato  ma non si è valorizzato il valore del filtro.", ClsStrutture.enumTipoErrore.Fatale);
                        return false;
                    }
                    if (!this.CoerenzaValoriTipo(strTipoDato, this.ValoreRicerca1))
                        return false;
                    // The operator is trimmed before the comparison, so " da " also needs a second
                    // value. The comparison is case-sensitive, so "DA" does not.
                    if (this.Operatore.Trim() == "da")
                    {
                        if (string.IsNullOrEmpty(this.ValoreRicerca2))
                        {
                            ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, strNomeFunzioneChiamante, "Attenzione si è scelto un filtro di tipo metadato  ma non si è valorizzato il secondo valore  del filtro.", ClsStrutture.enumTipoErrore.Fatale);
                            return false;
                        }
                        if (!this.CoerenzaValoriTipo(strTipoDato, this.ValoreRicerca2))
                            return false;
                    }
                }
                return true;
            }
            catch (Exception e)
            {
                ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, strNomeFunzioneChiamante, e.ToString(), ClsStrutture.enumTipoErrore.Fatale);
                return false;
            }
        }
        /// <summary>
        /// An empty type or the alphanumeric type accepts any value. Date, integer and decimal
        /// types need the value to parse with DateTime.TryParse, int.TryParse or decimal.TryParse
        /// under the current culture, and any other type passes. For instance, with the integer
        /// type "12" passes, while "12.5" and "" fail.
        /// </summary>
        private bool CoerenzaValoriTipo(string TipoDato, string valore)
        {
            const string nomeFunzione = "CoerenzaValoriTipo";
            string strNomeFunzioneChiamante = Cls_Base.GetChiamante(NomeClasse, nomeFunzione);
            try
            {
                if (TipoDato != string.Empty && TipoDato != Utility.Tipo.GetAlfanumerico())
                {
                    if (TipoDato == Utility.Tipo.GetData())
                    {
                        DateTime vlData;
                        if (!DateTime.TryParse(valore, out vlData))
                        {
                            ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, strNomeFunzioneChiamante, "Attenzione si è scelto un filtro di tipo data ma non si è valorizzato il  valore  del filtro in modo non corretto.", ClsStrutture.enumTipoErrore.Fatale);
                            return false;
                        }
                    }
                    if (TipoDato == Utility.Tipo.GetIntero())
                    {
                        int vlNumero;
                        if (!int.TryParse(valore, out vlNumero))
                        {
                            ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, strNomeFunzioneChiamante, "Attenzione si è scelto un filtro di tipo intero ma non si è valorizzato il  valore  del filtro in modo non corretto.", ClsStrutture.enumTipoErrore.Fatale);
                            return false;
                        }
                    }
                    if (TipoDato == Utility.Tipo.GetVirgolaMobile())
                    {
                        decimal vlDec;
                        if (!decimal.TryParse(valore, out vlDec))
                        {
                            ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, strNomeFunzioneChiamante, "Attenzione si è scelto un filtro di tipo decimal ma non si è valorizzato il  valore  del filtro in modo non corretto.", ClsStrutture.enumTipoErrore.Fatale);
                            return false;
                        }
                    }
                }
                return true;
            }
            catch (Exception e)
            {
                ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, strNomeFunzioneChiamante, e.ToString(), ClsStrutture.enumTipoErrore.Fatale);
                return false;
            }
       
        }

        /// <summary>
        /// Loads every condition of one search header. Returns an empty collection when the data
        /// layer returns null or no rows, and null after a caught exception. Any record that GetDB
        /// fails to convert goes in as a null entry, and every loaded condition has selected false.
        /// </summary>
        public static ClsRicercaDettaglio_Collection GetByTestata(int IdTestataRicerca)
        {
            const string nomeFunzione = "GetAllCollection";
            string strNomeFunzioneChiamante = GetChiamante(NomeClasse, nomeFunzione);
            try
            {
                DB.RicercaDettaglio_Collection coll = DB.RicercaDettaglio.GetByIdTestataRicerca(IdTestataRicerca);
                ClsRicercaDettaglio_Collection collRet = new ClsRicercaDettaglio_Collection();
                if (coll != null)
                {
                    foreach (DB.RicercaDettaglio rec in coll)
                    {
                        collRet.Add(ClsRicercaDettaglio.GetDB(rec));
                    }
                }
                return collRet;
            }
            catch (Exception e)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, strNomeFunzioneChiamante, e.ToString(), ClsStrutture.enumTipoErrore.Fatale);
                return null;
            }
        }
        #endregion
    }
}
