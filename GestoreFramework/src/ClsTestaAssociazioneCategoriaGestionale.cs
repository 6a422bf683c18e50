using System;
using System.Collections.Generic;
using System.IO;
using Utility;
using System.Linq;

namespace GestoreFramework
{
    /// <summary>
    /// One header row of the object-category association, plus an optional list of body rows in
    /// ListaCorpo. Instances are either filled by callers and then validated and saved, or built by
    /// the static mapping method from a data-layer row.
    /// </summary>
    public class ClsTestaAssociazioneCategoriaGestionale : Cls_Base
    {
        /// <summary>
        /// Combined with each method's NomeMetodo by GetChiamante to build the caller string passed
        /// to every error report from this class.
        /// </summary>
        private const string NomeClasse = "TestaAssociazioneCategoriaGestionale";

        #region " Constructors "

        /// <summary>
        /// Passes the sender to the base class and also keeps it in senderPerGestore, which every
        /// instance method passes to GeneraErrore. Instances built by the static mapping method
        /// receive senderStatico here.
        /// </summary>
        public ClsTestaAssociazioneCategoriaGestionale(System.Object sender)
            : base(sender)
        {
            senderPerGestore = sender;
        }

        /// <summary>
        /// Leaves the sender as the base class sets it. Error reports from an instance made this
        /// way use whatever senderPerGestore holds at that time.
        /// </summary>
        public ClsTestaAssociazioneCategoriaGestionale()
        {
        }
        #endregion

        #region " Variabili "

        private string _AziendaBusiness;
        private string _CodOggetto;
        /// <summary>
        /// Progressive number of the association within the object.
        /// CreazioneAssociazioneCategorie_OggettiGestionale takes it from TrovaNextProgressivo, and
        /// Delete uses it in the key that finds the body rows.
        /// </summary>
        private Nullable<int> _ProgressivoTipo;
        private Nullable<int> _CodCategoria;
        private string _TipologiaOggetto;
        private bool _ArchiviazioneAutomatica;
        private string _Serie;
        private bool _FascicoloAutomatico;
        private string _TabellaGestionale;
        private bool _ArchiviazioneConBarcode;
        private string _Registro;
        /// <summary>
        /// Starts as a single space rather than null, so the Trim in MessaggioValida works on a new
        /// instance, and the trimmed result is empty, so no filter check runs.
        /// </summary>
        private string _FiltroWhere = " ";
        /// <summary>
        /// Shared by every instance and by all static methods as the sender for error reports. The
        /// mapping method hands it to each instance it builds, so loaded rows report through this
        /// value.
        /// </summary>
        public static object senderStatico;
        /// <summary>
        /// Not part of the stored record. Only the GetAllCollection overloads that take filters and
        /// GetAllCollectionByAzienda fill it, using ClsCategoria.TrovaNomeCategoria. Rows with a
        /// null category keep the empty default.
        /// </summary>
        private string _DescrizioneCategoria = "";
        private Nullable<int> _wmt_Codice;
        private bool _FascicoliAutomaticiContabilizzazione;
        private bool _ArchiviazioneAutomaticaMassiva;
        /// <summary>
        /// Copied both ways between this object and the data-layer record. MessaggioValida reads it
        /// to decide how many existing matches count as a duplicate.
        /// </summary>
        private bool _IsNew;
        /// <summary>
        /// Stays null until a caller sets it. MessaggioValida validates each entry. The write
        /// methods do not store it, and Delete finds the body rows by querying instead of reading
        /// this list.
        /// </summary>
        List<ClsCorpoAssociazioneCategoriaGestionale> _listaCorpo;      
        #endregion

        #region " Property "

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

        public Nullable<int> ProgressivoTipo
        {
            get { return _ProgressivoTipo; }
            set { _ProgressivoTipo = value; }
        }
        
        public Nullable<int> CodCategoria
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

        /// <summary>
        /// Display text only. Saving this object does not write it back.
        /// </summary>
        public string DescrizioneCategoria
        {
            get { return _DescrizioneCategoria; }
            set { _DescrizioneCategoria = value; }
        }

        /// <summary>
        /// Extra condition stored with the association. MessaggioValida checks a non-blank value
        /// with DB.filtro.chekFiltro against TabellaGestionale.
        /// </summary>
        public string FiltroWhere
        {
            get { return _FiltroWhere; }
            set { _FiltroWhere = value; }
        }

        public Nullable<int> wmt_Codice
        {
            get { return _wmt_Codice; }
            set { _wmt_Codice = value; }
        }

        /// <summary>
        /// Read by MessaggioValida. When true, any existing row with the same key is a duplicate.
        /// When false, the row being edited is allowed to match itself once.
        /// </summary>
        public bool IsNew
        {
            get { return _IsNew; }
            set { _IsNew = value; }
        }

        public bool FascicoliAutomaticiContabilizzazione
        {
            get { return _FascicoliAutomaticiContabilizzazione; }
            set { _FascicoliAutomaticiContabilizzazione = value; }
        }

        public bool ArchiviazioneAutomaticaMassiva
        {
            get { return _ArchiviazioneAutomaticaMassiva; }
            set { _ArchiviazioneAutomaticaMassiva = value; }
        }

        /// <summary>
        /// Body rows tied to this header. They are not saved by Insert or Update here.
        /// </summary>
        public List<ClsCorpoAssociazioneCategoriaGestionale> ListaCorpo
        {
            get { return _listaCorpo; }
            set { _listaCorpo = value; }
        }
        
        #endregion

        #region " Funzioni di Business "

        /// <summary>
        /// Returns a readable label for a pair of object code and type code. Some pairs are fixed
        /// in code and others are looked up in tables. An object code not in the switch, or a type
        /// code a case does not handle, leaves the result empty, so callers get "" and never null
        /// from the switch.
        /// </summary>
        public static string TrovaDescrizioneTipologiaOggetto(string aziendaBus, string oggetto, string tipoOggetto)
        {
            const string NomeMetodo = "TrovaDescrizione";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            string tipodescrizione = string.Empty;

            try
            {
                // la lista degli oggetti valida per la tipologia non viene più ricercata in tabella parametrica ma viene codificata internamente
                // in questo modo si è sicuri di inserire solo i tipi codificati in BF senza preoccuparsi che nella parametrica siano stati cancellati tipi

                switch (oggetto)
                {
                    // Customer registry: "C" gives "Clienti", "F" gives "Fornitori", and any other
                    // code leaves the label empty.
                    case "ANAGRAFE_CLIENTI":
                        if (tipoOggetto == "C")
                            tipodescrizione = "Clienti";
                        else if (tipoOggetto.Equals("F"))
                            tipodescrizione = "Fornitori";
                        break;
                    case "DOC_MAG":
                        // Warehouse documents take the extended description from the internal
                        // codification table, keyed by object code and type code. A missing row
                        // gives an empty label.
                        DB.BUS_CodificaInternaOggetti tipoDB0 = DB.BUS_CodificaInternaOggetti.GetByPk(oggetto, tipoOggetto);
                        if (tipoDB0 != null)
                            tipodescrizione = tipoDB0.DescrizioneEstesa;
                        else
                            tipodescrizione = string.Empty;
                        break;
                    case "ORDINI":
                        // Orders use the same internal codification lookup as warehouse documents,
                        // with the same empty result when no row is found.
                        DB.BUS_CodificaInternaOggetti tipoDB1 = DB.BUS_CodificaInternaOggetti.GetByPk(oggetto, tipoOggetto);
                        if (tipoDB1 != null)
                            tipodescrizione = tipoDB1.DescrizioneEstesa;
                        else
                            tipodescrizione = string.Empty;
                        break;
                    case "PRIMA_NOTA":
                        // Accounting entries read the causal table, keyed by type code first and
                        // company second, which is the reverse of this method's parameter order.
                        // With tipoOggetto "X" and aziendaBus "A", the lookup is GetByPk("X",
                        // "A").
                        DB.tabcauc tipoDB2 = DB.tabcauc.GetByPk(tipoOggetto, aziendaBus);
                        if (tipoDB2 != null)
                            tipodescrizione = tipoDB2.tb_descauc;
                        else
                            tipodescrizione = string.Empty;
                        break;
                    case "RDA":
                        // Purchase requests: "O" gives the purchase label, "H" gives the
                        // processing label, and other codes stay empty.
                        if (tipoOggetto == "O")
                            tipodescrizione = "RDA Acquisto";
                        else if (tipoOggetto == "H")
                            tipodescrizione = "RDA Lavorazione";
                        break;
                    case "RDO":
                        // Same two codes as the RDA case, with the RDO labels.
                        if (tipoOggetto == "O")
                            tipodescrizione = "RDO Acquisto";
                        else if (tipoOggetto == "H")
                            tipodescrizione = "RDO Lavorazione";
                        break;
                    case "CRM_OFFERTE":
                        // Only the code "!" has a label for CRM offers.
                        if (tipoOggetto == "!")
                            tipodescrizione = "Offerte";
                        break;
                }

                return tipodescrizione;
            }
            catch (Exception ex)
            {
                // The method is static, so it reports with the shared senderStatico and returns an
                // empty label instead of throwing.
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.ERR_001);
                return string.Empty;
            }
        }

        /// <summary>
        /// Reads every row of the link table with no filter and maps each one. Unlike the filtered
        /// overloads, it does not fill DescrizioneCategoria.
        /// </summary>
        public TestaAssociazioneCategoriaGestionale_Collection GetAllCollection()
        {
            const string NomeMetodo = "GetAllCollection";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                TestaAssociazioneCategoriaGestionale_Collection temp_coll_ConfigTestaPiede;
                DB.BUS_LinkOggettiCategorie_Collection tipoDB_coll;

                temp_coll_ConfigTestaPiede = new TestaAssociazioneCategoriaGestionale_Collection();
                tipoDB_coll = DB.BUS_LinkOggettiCategorie.GetAllCollection();

                foreach (DB.BUS_LinkOggettiCategorie tipoDB_riga in tipoDB_coll)
                    temp_coll_ConfigTestaPiede.Add(GetLinkCategoriaTabGestionaleGestitiByDB(tipoDB_riga));

                return temp_coll_ConfigTestaPiede;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.ERR_001);
                return null;
            }
        }

        /// <summary>
        /// Filters on company, object, category, type, series, register and filter text. It returns
        /// null, not an empty collection, when nothing matches. MessaggioValida relies on this: a
        /// non-null result means at least one association with these values already exists.
        /// </summary>
        public TestaAssociazioneCategoriaGestionale_Collection GetAllCollection(System.Object azienda, System.Object codOggetto, System.Object CodCategoria, System.Object TipologiaOggetto, System.Object Serie, System.Object Registro, System.Object FiltroWhere)
        {
            const string NomeMetodo = "GetAllCollection";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                TestaAssociazioneCategoriaGestionale_Collection temp_coll_ConfigTestaPiede;
                DB.BUS_LinkOggettiCategorie_Collection tipoDB_coll;

                temp_coll_ConfigTestaPiede = new TestaAssociazioneCategoriaGestionale_Collection();
                tipoDB_coll = DB.BUS_LinkOggettiCategorie.GetAllCollection(azienda, codOggetto, CodCategoria, TipologiaOggetto, Serie, Registro, FiltroWhere);
                // Both a null and a zero-count result from the data layer fall through to the null
                // return below.
                if (tipoDB_coll != null && tipoDB_coll.Count> 0)
                {
                    foreach (DB.BUS_LinkOggettiCategorie tipoDB_riga in tipoDB_coll)
                        temp_coll_ConfigTestaPiede.Add(GetLinkCategoriaTabGestionaleGestitiByDB(tipoDB_riga));
                    // Second pass over the mapped objects that looks up each category's name. Rows
                    // whose CodCategoria is null keep the default empty description.
                    foreach (var item in temp_coll_ConfigTestaPiede)
                    {
                        if (item.CodCategoria != null)
                        {
                            item.DescrizioneCategoria = ClsCategoria.TrovaNomeCategoria((int)item.CodCategoria);
                        }
                    }
                    return temp_coll_ConfigTestaPiede;
                }

                return null;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.ERR_001);
                return null;
            }
        }

        /// <summary>
        /// Same mapping and category-name pass as the seven-filter overload, limited to one
        /// company. It also returns null when the company has no rows.
        /// </summary>
        public TestaAssociazioneCategoriaGestionale_Collection GetAllCollectionByAzienda(System.Object azienda)
        {
            const string NomeMetodo = "GetAllCollection";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                TestaAssociazioneCategoriaGestionale_Collection temp_coll_ConfigTestaPiede;
                DB.BUS_LinkOggettiCategorie_Collection tipoDB_coll;

                temp_coll_ConfigTestaPiede = new TestaAssociazioneCategoriaGestionale_Collection();
                tipoDB_coll = DB.BUS_LinkOggettiCategorie.GetAllCollection(azienda);
                if (tipoDB_coll != null && tipoDB_coll.Count > 0)
                {
                    foreach (DB.BUS_LinkOggettiCategorie tipoDB_riga in tipoDB_coll)
                        temp_coll_ConfigTestaPiede.Add(GetLinkCategoriaTabGestionaleGestitiByDB(tipoDB_riga));
                    foreach (var item in temp_coll_ConfigTestaPiede)
                    {
                        if (item.CodCategoria != null)
                        {
                            item.DescrizioneCategoria = ClsCategoria.TrovaNomeCategoria((int)item.CodCategoria);
                        }
                    }
                   
                    return temp_coll_ConfigTestaPiede;
                }

                return null;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.ERR_001);
                return null;
            }
        }

        /// <summary>
        /// Shortcut that keeps TabellaGestionale and TipologiaOggetto as stored.
        /// </summary>
        public TestaAssociazioneCategoriaGestionale_Collection GetAllCollection(System.Object azienda, System.Object codOggetto)
        {
            return GetAllCollection(azienda, codOggetto, false);
        }

        /// <summary>
        /// Filters on company and object. It returns an empty collection, not null, when nothing
        /// matches. With bToLower set, each mapped row has TabellaGestionale and TipologiaOggetto
        /// lowercased, so a stored "DocTes" comes back as "doctes".
        /// </summary>
        public TestaAssociazioneCategoriaGestionale_Collection GetAllCollection(System.Object azienda, System.Object codOggetto, bool bToLower)
        {
            const string NomeMetodo = "GetAllCollection";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                TestaAssociazioneCategoriaGestionale_Collection temp_coll_ConfigTestaPiede;
                DB.BUS_LinkOggettiCategorie_Collection tipoDB_coll;

                temp_coll_ConfigTestaPiede = new TestaAssociazioneCategoriaGestionale_Collection();
                tipoDB_coll = DB.BUS_LinkOggettiCategorie.GetAllCollection(azienda, codOggetto);

                if (tipoDB_coll != null && tipoDB_coll.Count > 0)
                {
                    foreach (DB.BUS_LinkOggettiCategorie tipoDB_riga in tipoDB_coll)
                        temp_coll_ConfigTestaPiede.Add(GetLinkCategoriaTabGestionaleGestitiByDB(tipoDB_riga, bToLower));
                    foreach (var item in temp_coll_ConfigTestaPiede)
                    {
                        if (item.CodCategoria != null)
                        {
                            item.DescrizioneCategoria = ClsCategoria.TrovaNomeCategoria((int)item.CodCategoria);
                        }
                    }                    
                }

                return temp_coll_ConfigTestaPiede;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.ERR_001);
                return null;
            }
        }

        /// <summary>
        /// Filters on the object code alone through GetAllCollectionByCodOggetto, across all
        /// companies. It returns an empty collection when nothing matches and fills category names
        /// otherwise.
        /// </summary>
        public TestaAssociazioneCategoriaGestionale_Collection GetAllCollection(System.Object codOggetto)
        {
            const string NomeMetodo = "GetAllCollection";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                TestaAssociazioneCategoriaGestionale_Collection temp_coll_ConfigTestaPiede;
                DB.BUS_LinkOggettiCategorie_Collection tipoDB_coll;

                temp_coll_ConfigTestaPiede = new TestaAssociazioneCategoriaGestionale_Collection();
                tipoDB_coll = DB.BUS_LinkOggettiCategorie.GetAllCollectionByCodOggetto(codOggetto);

                if (tipoDB_coll != null && tipoDB_coll.Count > 0)
                {
                    foreach (DB.BUS_LinkOggettiCategorie tipoDB_riga in tipoDB_coll)
                        temp_coll_ConfigTestaPiede.Add(GetLinkCategoriaTabGestionaleGestitiByDB(tipoDB_riga));

                    foreach (var item in temp_coll_ConfigTestaPiede)
                    {
                        if (item.CodCategoria != null)
                        {
                            item.DescrizioneCategoria = ClsCategoria.TrovaNomeCategoria((int)item.CodCategoria);
                        }
                    }
                }

                return temp_coll_ConfigTestaPiede;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.ERR_001);
                return null;
            }
        }

        /// <summary>
        /// Looks up a single association by company, object and category. It returns null when the
        /// data layer finds none or throws.
        /// </summary>
        public static ClsTestaAssociazioneCategoriaGestionale GetTipoOggetto(System.Object par_AziendaBusiness, System.Object par_CodOggetto, System.Object par_CodCategoria)
        {
            const string NomeMetodo = "GetTipoOggetto";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                DB.BUS_LinkOggettiCategorie tipoDB;
                tipoDB = DB.BUS_LinkOggettiCategorie.GetTipoOggetto(par_AziendaBusiness, par_CodOggetto, par_CodCategoria);
                if (tipoDB != null)
                    return GetLinkCategoriaTabGestionaleGestitiByDB(tipoDB);
                else
                    return null;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.ERR_001);
                return null;
            }
        }

        /// <summary>
        /// The out value starts at -1 so it is set even if the data-layer call throws, and the data
        /// layer can then overwrite it. The returned header is null when no row is found.
        /// </summary>
        public static ClsTestaAssociazioneCategoriaGestionale GetTipoOggettoBF(System.Object par_AziendaBusiness, System.Object par_CodOggetto, System.Object par_CodCategoria, int IdDocumento, out int idKeyBusDocSalvataggio)
        {
            idKeyBusDocSalvataggio = -1;
            const string NomeMetodo = "GetTipoOggettoBF";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                DB.BUS_LinkOggettiCategorie tipoDB;
                tipoDB = DB.BUS_LinkOggettiCategorie.GetTipoOggettoBF(par_AziendaBusiness, par_CodOggetto, par_CodCategoria, IdDocumento, out idKeyBusDocSalvataggio);
                if (tipoDB != null)
                    return GetLinkCategoriaTabGestionaleGestitiByDB(tipoDB);
                else
                    return null;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.ERR_001);
                return null;
            }
        }

        /// <summary>
        /// Single-row lookup on the full key plus filter text, mapped to a header object or null.
        /// </summary>
        public static ClsTestaAssociazioneCategoriaGestionale GetByPK(System.Object par_AziendaBusiness, System.Object par_CodOggetto, System.Object par_ProgressivoTipo, System.Object par_CodCategoria, System.Object par_Serie, System.Object par_Registro, System.Object par_FltroWhere)
        {
            const string NomeMetodo = "GetByPK";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                DB.BUS_LinkOggettiCategorie tipoDB;
                tipoDB = DB.BUS_LinkOggettiCategorie.GetByPk(par_AziendaBusiness, par_CodOggetto, par_ProgressivoTipo, par_CodCategoria, par_Serie, par_Registro, par_FltroWhere);
                if (tipoDB != null)
                    return GetLinkCategoriaTabGestionaleGestitiByDB(tipoDB);
                else
                    return null;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.ERR_001);
                return null;
            }
        }

        /// <summary>
        /// Returns an empty collection, never null, when nothing matches, unless an exception
        /// occurs. It does not fill category names. GestioneFlagFascicoloAutomatico calls this
        /// overload.
        /// </summary>
        public static TestaAssociazioneCategoriaGestionale_Collection GetBy(System.Object par_AziendaBusiness, System.Object par_CodOggetto, System.Object par_tipologiaOggetto, System.Object par_Serie, System.Object par_Registro)
        {
            const string NomeMetodo = "GetBy";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                TestaAssociazioneCategoriaGestionale_Collection temp_coll_ConfigTestaPiede;
                DB.BUS_LinkOggettiCategorie_Collection tipoDB_coll;

                temp_coll_ConfigTestaPiede = new TestaAssociazioneCategoriaGestionale_Collection();
                tipoDB_coll = DB.BUS_LinkOggettiCategorie.GetBy(par_AziendaBusiness, par_CodOggetto, par_tipologiaOggetto, par_Serie, par_Registro);

                if (tipoDB_coll != null && tipoDB_coll.Count > 0)
                    foreach (DB.BUS_LinkOggettiCategorie tipoDB_riga in tipoDB_coll)
                        temp_coll_ConfigTestaPiede.Add(GetLinkCategoriaTabGestionaleGestitiByDB(tipoDB_riga));
                return temp_coll_ConfigTestaPiede;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.ERR_001);
                return null;
            }
        }

        /// <summary>
        /// Same as the five-filter GetBy but without the type filter, so it matches every type for
        /// the given company, object, series and register.
        /// </summary>
        public static TestaAssociazioneCategoriaGestionale_Collection GetBy(System.Object par_AziendaBusiness, System.Object par_CodOggetto, System.Object par_Serie, System.Object par_Registro)
        {
            const string NomeMetodo = "GetBy";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                TestaAssociazioneCategoriaGestionale_Collection temp_coll_ConfigTestaPiede;
                DB.BUS_LinkOggettiCategorie_Collection tipoDB_coll;

                temp_coll_ConfigTestaPiede = new TestaAssociazioneCategoriaGestionale_Collection();
                tipoDB_coll = DB.BUS_LinkOggettiCategorie.GetBy(par_AziendaBusiness, par_CodOggetto, par_Serie, par_Registro);

                if (tipoDB_coll != null && tipoDB_coll.Count > 0)
                    foreach (DB.BUS_LinkOggettiCategorie tipoDB_riga in tipoDB_coll)
                        temp_coll_ConfigTestaPiede.Add(GetLinkCategoriaTabGestionaleGestitiByDB(tipoDB_riga));
                return temp_coll_ConfigTestaPiede;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.ERR_001);
                return null;
            }
        }

        /// <summary>
        /// Narrowest collection query: type, category and filter text as well as company, object,
        /// series and register. ValidateAssociazioneCategorie_OggettiGestionaleTipo and
        /// GetTabellaGestionalePerRecuperoDatiTipo both depend on it. It returns an empty
        /// collection on no match.
        /// </summary>
        public static TestaAssociazioneCategoriaGestionale_Collection GetByTipo(System.Object par_AziendaBusiness, System.Object par_CodOggetto, System.Object par_tipologiaOggetto, 
            System.Object par_CodCategoria, System.Object par_Serie, System.Object par_Registro, System.Object par_FiltroWhere)
        {
            const string NomeMetodo = "GetBy";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                TestaAssociazioneCategoriaGestionale_Collection temp_coll_ConfigTestaPiede;
                DB.BUS_LinkOggettiCategorie_Collection tipoDB_coll;

                temp_coll_ConfigTestaPiede = new TestaAssociazioneCategoriaGestionale_Collection();
                tipoDB_coll = DB.BUS_LinkOggettiCategorie.GetByTipo(par_AziendaBusiness, par_CodOggetto, par_tipologiaOggetto,par_CodCategoria, par_Serie, par_Registro, par_FiltroWhere);

                if (tipoDB_coll != null && tipoDB_coll.Count > 0)
                    foreach (DB.BUS_LinkOggettiCategorie tipoDB_riga in tipoDB_coll)
                        temp_coll_ConfigTestaPiede.Add(GetLinkCategoriaTabGestionaleGestitiByDB(tipoDB_riga));
                return temp_coll_ConfigTestaPiede;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.ERR_001);
                return null;
            }
        }

        /// <summary>
        /// Same arguments as GetByTipo but routed to the data layer's GetByProg query. It returns
        /// an empty collection on no match.
        /// </summary>
        public static TestaAssociazioneCategoriaGestionale_Collection GetByProgressivo(System.Object par_AziendaBusiness, System.Object par_CodOggetto, System.Object par_tipologiaOggetto,
          System.Object par_CodCategoria, System.Object par_Serie, System.Object par_Registro, System.Object par_FiltroWhere)
        {
            const string NomeMetodo = "GetBy";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                TestaAssociazioneCategoriaGestionale_Collection temp_coll_ConfigTestaPiede;
                DB.BUS_LinkOggettiCategorie_Collection tipoDB_coll;

                temp_coll_ConfigTestaPiede = new TestaAssociazioneCategoriaGestionale_Collection();
                tipoDB_coll = DB.BUS_LinkOggettiCategorie.GetByProg(par_AziendaBusiness, par_CodOggetto, par_tipologiaOggetto, par_CodCategoria, par_Serie, par_Registro, par_FiltroWhere);

                if (tipoDB_coll != null && tipoDB_coll.Count > 0)
                    foreach (DB.BUS_LinkOggettiCategorie tipoDB_riga in tipoDB_coll)
                        temp_coll_ConfigTestaPiede.Add(GetLinkCategoriaTabGestionaleGestitiByDB(tipoDB_riga));
                return temp_coll_ConfigTestaPiede;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.ERR_001);
                return null;
            }
        }

        /// <summary>
        /// Returns the rows for the same company, object, type, series and register whose category
        /// differs from par_CodCategoria. The two GestioneUnivocita methods use it to find every
        /// other category that must lose a flag.
        /// </summary>
        public static TestaAssociazioneCategoriaGestionale_Collection GetByDiversoDaCategoria(System.Object par_AziendaBusiness, System.Object par_CodOggetto, System.Object par_tipologiaOggetto, System.Object par_Serie, System.Object par_Registro, System.Object par_CodCategoria)
        {
            const string NomeMetodo = "GetBy";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                TestaAssociazioneCategoriaGestionale_Collection temp_coll_ConfigTestaPiede;
                DB.BUS_LinkOggettiCategorie_Collection tipoDB_coll;

                temp_coll_ConfigTestaPiede = new TestaAssociazioneCategoriaGestionale_Collection();
                tipoDB_coll = DB.BUS_LinkOggettiCategorie.GetByDiversoDaCategoria(par_AziendaBusiness, par_CodOggetto, par_tipologiaOggetto, par_Serie, par_Registro, par_CodCategoria);

                if (tipoDB_coll != null && tipoDB_coll.Count > 0)
                    foreach (DB.BUS_LinkOggettiCategorie tipoDB_riga in tipoDB_coll)
                        temp_coll_ConfigTestaPiede.Add(GetLinkCategoriaTabGestionaleGestitiByDB(tipoDB_riga));
                return temp_coll_ConfigTestaPiede;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.ERR_001);
                return null;
            }
        }

        /// <summary>
        /// Rows for one company and object. A null data-layer result gives an empty collection.
        /// There is no count check, so an empty result is also just an empty collection.
        /// </summary>
        public static TestaAssociazioneCategoriaGestionale_Collection GetByAziendaCodOggetto(Object codAzienda, Object codOggetto)
        {
            const string NomeMetodo = "GetByAziendaCodOggetto";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                TestaAssociazioneCategoriaGestionale_Collection ouput = new TestaAssociazioneCategoriaGestionale_Collection();
                DB.BUS_LinkOggettiCategorie_Collection res = DB.BUS_LinkOggettiCategorie.GetByAziendaOggetto(codAzienda, codOggetto);
                if (res != null)
                {
                    foreach (DB.BUS_LinkOggettiCategorie collRiga in res)
                    {
                        ouput.Add(GetLinkCategoriaTabGestionaleGestitiByDB(collRiga));
                    }
                }
                return ouput;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.ERR_001);
                return null;
            }
        }

        #endregion

        #region " Funzioni Diverse "

        /// <summary>
        /// Builds one message by appending each failed check, so an empty string means valid and
        /// ValidaDati relies on that. The values being checked are written to the custom log before
        /// any check. An exception returns its own text, which is never empty, so validation then
        /// fails.
        /// </summary>
        public string MessaggioValida()
        {
            const string NomeMetodo = "MessaggioValida";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            GestoreFiles.ClsGestoreFiles.CustomLog("Tabella Gestionale:" + TabellaGestionale);
            GestoreFiles.ClsGestoreFiles.CustomLog("Archiviazione Automatica:" + _ArchiviazioneAutomatica);
            GestoreFiles.ClsGestoreFiles.CustomLog("Archiviazione con barcode:" + _ArchiviazioneConBarcode);
            GestoreFiles.ClsGestoreFiles.CustomLog("Fascicolo automatico:" + _FascicoloAutomatico);
            GestoreFiles.ClsGestoreFiles.CustomLog("Codice Oggetto:" + CodOggetto);
            if (_listaCorpo != null) GestoreFiles.ClsGestoreFiles.CustomLog("Numero Oggetti campo associati:" + _listaCorpo.Count());
            GestoreFiles.ClsGestoreFiles.CustomLog("Serie:" + _Serie);
            GestoreFiles.ClsGestoreFiles.CustomLog("TabellaGestionale:" + _TabellaGestionale);
            GestoreFiles.ClsGestoreFiles.CustomLog("Registro:" + _Registro);
            GestoreFiles.ClsGestoreFiles.CustomLog("TipologiaOggetto:" + _TipologiaOggetto);

            string result = string.Empty;

            try
            {
                //validazione azienda
                if (AziendaBusiness == null | AziendaBusiness == string.Empty)
                    result = result += "Il nome azienda non può essere nullo.";

                //validazione categoria
                if (CodCategoria == null || CodCategoria == 0)
                    result = result += "La categoria non può essere nulla.";

                // validazione oggetto
                if (CodOggetto == null || CodOggetto.Equals(string.Empty))
                    result = result += "Il codice oggetto non può essere nullo.";

                // validazione categoria
                if (CodCategoria == null || CodCategoria.Equals(string.Empty))
                    result = result += "La categoria  non può essere nulla.";

                //validazione tabella                
                if (_TabellaGestionale == null || _TabellaGestionale == string.Empty)
                    result += "Inserire la tabella del gestionale da cui prelevare i dati";

                // The table counts as existing only if it has at least one column in the company's
                // management database.
                if (VerificaEsistenzaTabellaInDbBusiness(AziendaBusiness, _TabellaGestionale) == false)
                    result = result + "La tabella " + _TabellaGestionale + " non esiste nel database del gestionale";

                //associazione esiste già
                if (result == "")
                {
                    TestaAssociazioneCategoriaGestionale_Collection temp_coll_ConfigurazioneMessaggioMail;
                    temp_coll_ConfigurazioneMessaggioMail = GetAllCollection(AziendaBusiness, CodOggetto, CodCategoria, TipologiaOggetto, Serie, Registro, FiltroWhere);
                    if (temp_coll_ConfigurazioneMessaggioMail != null)
                    {
                        // New record: any match is a duplicate. Edited record: the stored row
                        // matches itself once, so a count of 1 passes and 2 fails.
                        if (IsNew == true) 
                            result = result + "Associazione già esistente esiste nel database del gestionale";
                        else
                            if (temp_coll_ConfigurazioneMessaggioMail.Count > 1)
                            result = result + "Associazione già esistente esiste nel database del gestionale";
                    }

                }

                //validazione filtro
                if (FiltroWhere.Trim() != string.Empty)
                    if (DB.filtro.chekFiltro(AziendaBusiness, FiltroWhere, TabellaGestionale) == false)
                        result = result + "Attenzione errore nella creazione del filtro.";



                string listaCampiOggetto = string.Empty;
                string err = string.Empty;
                // Convert.ToInt32 turns a null category into 0 here. This check runs even when
                // earlier checks failed, and its error text is appended as is.
                if (ValidazioneCampiTabellaAssociazioneOggettiCategorie(Convert.ToInt32(CodCategoria),AziendaBusiness, CodOggetto, TabellaGestionale, out listaCampiOggetto, out err) == false)
                    result = result + err;

                // validazione corpo 
                if (ListaCorpo == null)
                    _listaCorpo = ListaCorpo;

                // Each body row validates itself and appends its own message text. An empty return
                // from a body row adds nothing.
                if (_listaCorpo != null)
                {
                    foreach (ClsCorpoAssociazioneCategoriaGestionale assCorp in _listaCorpo)
                    {
                        result += assCorp.ValidaDatiMessaggio();
                    }
                }


                // The final message is logged even when empty, before returning.
                GestoreFiles.ClsGestoreFiles.CustomLog(result);
                return result;
            }
            catch (Exception ex)
            {
                return ex.ToString();
            }
        }

        /// <summary>
        /// Stops at the first problem, puts its text in err and returns false. listaCampiOggetto
        /// returns the object's comma-separated field list, or empty when the object is missing or
        /// an exception occurs. Each failure is also reported through GeneraErrore.
        /// </summary>
        public bool ValidazioneCampiTabellaAssociazioneOggettiCategorie(int CodCategoria, string AziendaBusiness, string codOggetto, string tabellaBus, out string listaCampiOggetto, out string err)
        {
            const string NomeMetodo = "ValidazioneCampiTabellaAssociazioneOggettiCategorie";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            string strEr = string.Empty;
            err = string.Empty;

            try
            {
                // The object must exist in the object catalogue, because its field list drives
                // every later check.
                DB.BUS_Oggetti oggGor = DB.BUS_Oggetti.GetByPk(codOggetto);
                if (oggGor == null)
                {
                    strEr = $"Nel database degli oggetti di Business File non è stato trovato l'oggetto {codOggetto}"; ;
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, strEr, Utility.ClsStrutture.enumTipoErrore.ERR_001);

                    listaCampiOggetto = string.Empty;
                    err = strEr;
                    return false;

                }
                // CampiSalvataggioDoc is comma separated, so "A,B" gives two field names. Entries
                // are used exactly as split, with no trimming.
                listaCampiOggetto = oggGor.CampiSalvataggioDoc;
                string[] listaCampi = listaCampiOggetto.Split(',');
                foreach (string campo in listaCampi)
                {
                    // First pass: every field of the object must be a column of the save-document
                    // table.
                    if (VerificaEsistenzaCampoChiaveInDbBF(campo) == false)
                    {
                        strEr = $"Il campo {campo} è un campo associato all'oggetto con codice {codOggetto} ma non è presente nella tabella delle associazioni (BUS_SalvataggioDoc)";
                        GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, strEr, Utility.ClsStrutture.enumTipoErrore.ERR_001);
                        err = strEr;
                        return false;
                    }
                }

                //VERIFICA ESISTENZA TABELLA E CAMPI ASSOCIATI
                // se non viene trovata la tabella in Gestionale
                ClsFiltro cls_TabGestionale = new ClsFiltro(senderPerGestore);
                // Second pass runs only if a SELECT * on the management table succeeds. If it does
                // not, the per-column checks are skipped and the method returns true.
                // MessaggioValida checks that the table exists separately.
                if (cls_TabGestionale.chekSelect(AziendaBusiness, tabellaBus, "*") == true)
                {
                    foreach (string campo in listaCampi)
                    {
                        ClsFiltro cls_CampoGestionale = new ClsFiltro(senderPerGestore);
                        // Each field must be selectable from the management table. A new ClsFiltro
                        // is created for each column.
                        if (cls_CampoGestionale.chekSelect(AziendaBusiness, tabellaBus, campo) == false)
                        {
                            strEr = $"La tabella del gestionale {tabellaBus} non possiede il campo obbligatorio {campo}";
                            GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, strEr, Utility.ClsStrutture.enumTipoErrore.ERR_001);
                            err = strEr;
                            return false;
                        }
                        // Column type details from both sides: the company's management table and
                        // Bus_SalvataggioDoc.
                        DB.filtro d = ClsFiltro.GetTipoColonna(AziendaBusiness, tabellaBus, campo);
                        DB.filtro cA = ClsFiltro.GetTipoColonna("Bus_SalvataggioDoc", campo);

                        Int32 tipoGes;
                        // TryParse leaves 0 when the type text is not a number, so a type "abc" is
                        // compared as 0.
                        Int32.TryParse(d.tipo, out tipoGes);
                        Int16 tipoBf;
                        Int16.TryParse(cA.tipo, out tipoBf);

                        // Compares the save-document column's description and type with the
                        // management column's. The first mismatch builds a message naming both
                        // columns and returns false.
                        if (Utility.ClsUtilityCompareCampi.ConfrontaCampiConTipoDB(cA.descrizione, tipoBf, d.descrizione, tipoGes, out strEr) == false)
                        {

                            string nomeCategoria = ClsCategoria.TrovaNomeCategoria(CodCategoria);
                            strEr = " Il confronto tra  il campo " +
                                cA.codice + " (" + cA.descrizione + ") della tabella Bus_SalvataggioDoc di Business File  e il campo  " +
                                d.codice + " (" + d.descrizione + ") della tabella " + tabellaBus + " del gestionale : " + strEr;
                            GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante,
                                "Il campo " + campo + " della tabella del gestionale " + tabellaBus +
                                " non è coerente con il campo relativo nella tabella di associazione documenti di Business File;" +
                                " motivazione:" + strEr, Utility.ClsStrutture.enumTipoErrore.ERR_001);
                            err = strEr;
                            return false;
                        }
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                // Exceptions are reported with senderStatico even though this is an instance
                // method. Both out values are set, and the method returns false.
                strEr = $"Si è verificata la seguente eccezione nella routine di validazione campi tabella associazione oggetti categorie:{ex.ToString()}";
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, strEr, Utility.ClsStrutture.enumTipoErrore.ERR_001);
                
                listaCampiOggetto = string.Empty;
                err = strEr;
                return false;
            }
        }

        /// <summary>
        /// True only when the save-document table reports the column. A data-layer exception is
        /// reported and counts as missing.
        /// </summary>
        private bool VerificaEsistenzaCampoChiaveInDbBF(string campo)
        {
            const string NomeMetodo = "VerificaEsistenzaCampoChiaveInDbBF";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (DB.BUS_SalvataggioDoc.ControllaEsistenzaCampo(campo))
                    return true;
                return false;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.ERR_001);
                return false;
            }
        }

        /// <summary>
        /// Passes only when MessaggioValida returns an empty string. Otherwise the whole combined
        /// message is reported once as an error.
        /// </summary>
        public bool ValidaDati()
        {
            const string NomeMetodo = "ValidaDati";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            string msg = "";

            msg = MessaggioValida();
            if (msg == string.Empty)
            {
                GestoreFiles.ClsGestoreFiles.CustomLog("Validazione associazione  formalmente corretta.");
                return true;
            }
            else
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, msg, Utility.ClsStrutture.enumTipoErrore.ERR_001);
                return false;
            }
        }

        /// <summary>
        /// The record is built before the length checks run. A failed Valida or an exception
        /// returns 0 and nothing is inserted. Otherwise it returns the data layer's Insert result.
        /// CreazioneAssociazioneCategorie_OggettiGestionale treats 0 as failure.
        /// </summary>
        public Int32 Insert()
        {
            const string NomeMetodo = "Insert";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                DB.BUS_LinkOggettiCategorie input;
                input = ValorizzaRecordLinkCategoriaTabGestionaleGestitiByDB();
                if (Valida())
                    return input.Insert();
                else
                    return 0;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.ERR_001);
                return 0;
            }
        }

        /// <summary>
        /// Length limits for the stored columns: company 100, object 16, series 3, table 50,
        /// register 10. Null or empty values pass. The first value over its limit is reported and
        /// stops the check, so Serie "ABCD" (4 &gt; 3) fails even if other fields are also too
        /// long. Insert and Update both require it.
        /// </summary>
        public bool Valida()
        {
            if (!string.IsNullOrEmpty(AziendaBusiness) && AziendaBusiness.Length > 100)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, "", "Campo AziendaBusiness: la lunghezza eccede i 100 caratteri consentiti", Utility.ClsStrutture.enumTipoErrore.ERR_001);
                return false;
            }

            if (!string.IsNullOrEmpty(CodOggetto) && CodOggetto.Length > 16)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, "", "Campo CodOggetto: la lunghezza eccede i 16 caratteri consentiti", Utility.ClsStrutture.enumTipoErrore.ERR_001);
                return false;
            }

            if (!string.IsNullOrEmpty(Serie) && Serie.Length > 3)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, "", "Campo Serie: la lunghezza eccede i 3 caratteri consentiti", Utility.ClsStrutture.enumTipoErrore.ERR_001);
                return false;
            }

            if (!string.IsNullOrEmpty(TabellaGestionale) && TabellaGestionale.Length > 50)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, "", "Campo TabellaGestionale: la lunghezza eccede i 50 caratteri consentiti", Utility.ClsStrutture.enumTipoErrore.ERR_001);
                return false;
            }

            if (!string.IsNullOrEmpty(Registro) && Registro.Length > 10)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, "", "Campo Registro: la lunghezza eccede i 10 caratteri consentiti", Utility.ClsStrutture.enumTipoErrore.ERR_001);
                return false;
            }

            return true;
        }

        /// <summary>
        /// Update with no original record, so the data layer's single-record Update is used.
        /// </summary>
        public Int32 Update()
        {
            return Update(null);
        }

        /// <summary>
        /// When an original header is given, both it and this object are converted to data-layer
        /// records and the original is passed along, so the data layer gets the old and new values
        /// together. A failed length check returns 0.
        /// </summary>
        public Int32 Update(ClsTestaAssociazioneCategoriaGestionale associazioneOriginale)
        {
            const string NomeMetodo = "Update";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                DB.BUS_LinkOggettiCategorie input = ValorizzaRecordLinkCategoriaTabGestionaleGestitiByDB();
                if (Valida())
                {
                    if (associazioneOriginale == null)
                        return input.Update();
                    else
                    {
                        DB.BUS_LinkOggettiCategorie associazioneOriginleDB = ValorizzaRecordLinkCategoriaTabGestionaleGestitiByDB(associazioneOriginale);
                        return input.Update(associazioneOriginleDB);
                    }
                }
                else
                    return 0;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.ERR_001);
                return 0;
            }
        }

        /// <summary>
        /// Passes the previous series to the data layer together with the current values. Unlike
        /// Update, it does not call Valida first. An exception returns 0.
        /// </summary>
        public Int32 UpdateSerie(string serieOld)
        {
            const string NomeMetodo = "UpdateSerie";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                DB.BUS_LinkOggettiCategorie tipoDB;
                tipoDB = ValorizzaRecordLinkCategoriaTabGestionaleGestitiByDB();
                return tipoDB.UpdateSerie(serieOld);
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.ERR_001);
                return 0;
            }
        }

        /// <summary>
        /// Passes the previous register to the data layer together with the current values, with no
        /// length check. An exception returns 0.
        /// </summary>
        public Int32 UpdateRegistro(string registroOld)
        {
            const string NomeMetodo = "UpdateRegistro";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                DB.BUS_LinkOggettiCategorie tipoDB;
                tipoDB = ValorizzaRecordLinkCategoriaTabGestionaleGestitiByDB();
                return tipoDB.UpdateRegistro(registroOld);
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.ERR_001);
                return 0;
            }
        }

        /// <summary>
        /// Arguments go to the data layer in the order company, then category, the reverse of this
        /// method's. An exception returns an empty list, not null, and is reported with an empty
        /// sender.
        /// </summary>
        public static List<string> GetOggettiByCodCategoria(int codcategoria, string aziendaBusidaBusiness)
        {
            const string NomeMetodo = "GetOggettiByCodCategoria";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                return DB.BUS_LinkOggettiCategorie.GetOggettiByCodCategoria(aziendaBusidaBusiness, codcategoria);

            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore("", Chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.ERR_001);
                return new List<string>();
            }
        }

        /// <summary>
        /// Passes the previous category to the data layer together with the current values, with no
        /// length check. An exception returns 0.
        /// </summary>
        public Int32 UpdateCategoria(int categoriaOld)
        {
            const string NomeMetodo = "UpdateCategoria";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                DB.BUS_LinkOggettiCategorie tipoDB;
                tipoDB = ValorizzaRecordLinkCategoriaTabGestionaleGestitiByDB();
                return tipoDB.UpdateCategoria(categoriaOld);
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.ERR_001);
                return 0;
            }
        }

        /// <summary>
        /// Deletes the body rows first, finding them by this header's company, object, category,
        /// progressive, series, register and filter. Then it deletes the header and returns the
        /// data layer's result. An exception at any point returns 0, and body rows deleted before
        /// it stay deleted.
        /// </summary>
        public Int32 Delete()
        {
            const string NomeMetodo = "Delete";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                DB.BUS_LinkOggettiCategorie elimina;
                elimina = ValorizzaRecordLinkCategoriaTabGestionaleGestitiByDB();
                List<ClsCorpoAssociazioneCategoriaGestionale> corpi;
                corpi = ClsCorpoAssociazioneCategoriaGestionale.GetByTestata
                    (AziendaBusiness, CodOggetto, CodCategoria, ProgressivoTipo, Serie, Registro, FiltroWhere);
                if (corpi != null)
                {
                    foreach (var corpo in corpi)
                    {
                        corpo.Delete();
                    }
                }

                return elimina.Delete();
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.ERR_001);
                return 0;
            }
        }

        /// <summary>
        /// Maps without lowercasing.
        /// </summary>
        private static ClsTestaAssociazioneCategoriaGestionale GetLinkCategoriaTabGestionaleGestitiByDB(DB.BUS_LinkOggettiCategorie tipoDB)
        {
            return GetLinkCategoriaTabGestionaleGestitiByDB(tipoDB, false);
        }

        /// <summary>
        /// Builds a header from a data-layer row. Flag columns become true only for exactly "S", so
        /// "N", null or any other text gives false. The instance is created with senderStatico. An
        /// exception is reported and gives null.
        /// </summary>
        private static ClsTestaAssociazioneCategoriaGestionale GetLinkCategoriaTabGestionaleGestitiByDB(DB.BUS_LinkOggettiCategorie tipoDB, bool bToLower)
        {
            const string NomeMetodo = "GetLinkCategoriaTabGestionaleGestitiByDB";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                ClsTestaAssociazioneCategoriaGestionale output = new ClsTestaAssociazioneCategoriaGestionale(senderStatico);

                output.ArchiviazioneAutomatica = tipoDB.ArchiviazioneAutomatica == "S";
                output.ArchiviazioneConBarcode = tipoDB.ArchiviazioneConBarcode == "S";
                output.AziendaBusiness = tipoDB.AziendaBusiness;
                output.CodCategoria = tipoDB.CodCategoria;
                output.CodOggetto = tipoDB.CodOggetto;
                output.FascicoloAutomatico = tipoDB.FascicoloAutomatico == "S"; 
                output.IsNew = tipoDB.IsNew;
                output.ProgressivoTipo = tipoDB.ProgressivoTipo;
                output.Serie = tipoDB.Serie;
                output.TipologiaOggetto = tipoDB.TipologiaOggetto;
                output.TabellaGestionale = tipoDB.TabellaGestionale;

                // Applied after the copy, so only TabellaGestionale and TipologiaOggetto change.
                // Series, register and the other text fields keep their stored case.
                if (bToLower)
                {
                    output.TabellaGestionale = output.TabellaGestionale.ToLower();
                    output.TipologiaOggetto = output.TipologiaOggetto.ToLower();
                }
                output.Registro = tipoDB.Registro;
                output.FiltroWhere = tipoDB.FiltroWhere;
                output.wmt_Codice = tipoDB.wmt_Codice;
                output.FascicoliAutomaticiContabilizzazione = tipoDB.FascicoliAutomaticiContabilizzazione == "S";
                output.ArchiviazioneAutomaticaMassiva = tipoDB.ArchiviazioneAutomaticaMassiva == "S";

                return output;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.ERR_001);
                return null;
            }
        }

        /// <summary>
        /// Converts this instance.
        /// </summary>
        private DB.BUS_LinkOggettiCategorie ValorizzaRecordLinkCategoriaTabGestionaleGestitiByDB()
        {
            return ValorizzaRecordLinkCategoriaTabGestionaleGestitiByDB(this);
        }

        /// <summary>
        /// Reverse of the read mapping. Each boolean becomes "S" for true and "N" for false.
        /// DescrizioneCategoria and ListaCorpo are not carried over. An exception is reported and
        /// gives null, and the calling write method then fails inside its own try.
        /// </summary>
        private DB.BUS_LinkOggettiCategorie ValorizzaRecordLinkCategoriaTabGestionaleGestitiByDB(ClsTestaAssociazioneCategoriaGestionale objCls)
        {
            const string NomeMetodo = "ValorizzaRecordLinkCategoriaTabGestionaleGestitiByDB";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                DB.BUS_LinkOggettiCategorie output = new DB.BUS_LinkOggettiCategorie();
                output.ArchiviazioneAutomatica = objCls._ArchiviazioneAutomatica == true ? "S" : "N";
                output.ArchiviazioneConBarcode = objCls._ArchiviazioneConBarcode == true ? "S" : "N";
                output.FascicoloAutomatico = objCls._FascicoloAutomatico == true ? "S" : "N";
                output.AziendaBusiness = objCls._AziendaBusiness;
                output.CodCategoria = objCls._CodCategoria;
                output.CodOggetto = objCls._CodOggetto;
                output.IsNew = objCls._IsNew;
                output.ProgressivoTipo = objCls._ProgressivoTipo;
                output.Serie = objCls._Serie;
                output.TabellaGestionale = objCls._TabellaGestionale;
                output.TipologiaOggetto = objCls._TipologiaOggetto;
                output.AziendaBusiness = objCls.AziendaBusiness;
                output.Registro = objCls.Registro;
                output.FiltroWhere = objCls.FiltroWhere;
                output.wmt_Codice = objCls.wmt_Codice;
                output.FascicoliAutomaticiContabilizzazione = objCls.FascicoliAutomaticiContabilizzazione == true ? "S" : "N";
                output.ArchiviazioneAutomaticaMassiva = objCls.ArchiviazioneAutomaticaMassiva == true ? "S" : "N";
                return output;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.ERR_001);
                return null;
            }
        }


        /// <summary>
        /// Copies one object's associations from the origin database to the destination database.
        /// The copy only runs after ValidaDuplicazione accepts the pair. Failure of either step
        /// gives false.
        /// </summary>
        public static bool DuplicaAssociazioniOggettoAziende(string dbBusinessOrigine, string dbBusinessDestinazione, string codOggetto)
        {
            const string NomeMetodo = "DuplicaAssociazioniOggettoAziende";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                if (ValidaDuplicazione(dbBusinessOrigine, dbBusinessDestinazione))
                {
                    return DB.BUS_LinkOggettiCategorie.DuplicaAssociazioniOggettoAziende(dbBusinessOrigine, dbBusinessDestinazione, codOggetto);
                }
                else
                    return false;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, "Si è verificata la seguente eccezione nella routine di inserimento duplicato Associazione Categorie-Oggetti x Ditte:" + ex.ToString(), Utility.ClsStrutture.enumTipoErrore.ERR_001);
                return false;
            }
        }

        /// <summary>
        /// The data layer can succeed and still return a message. A non-empty message is reported
        /// as ERR_425 with that text and the method returns false, so true means success with no
        /// message.
        /// </summary>
        public static bool DuplicaAssociazioneTraAziende(string dbBusinessOrigine, string dbBusinessDestinazione)
        {
            const string NomeMetodo = "DuplicaAssociazioneTraAziende";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                string messaggio = string.Empty;
                if (DB.BUS_LinkOggettiCategorie.DuplicaAssociazioneTraAziende(dbBusinessOrigine, dbBusinessDestinazione, out messaggio))
                {

                    if (!messaggio.Equals(string.Empty))
                    {
                        GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, clsErrori.enumTipoErrore.ERR_425, Utility.ClsStrutture.enumTipoErrore.ERR_001, messaggio);
                        return false;
                    }
                    else
                        return true;
                }
                else
                    return false;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, "Si è verificata la seguente eccezione nella routine di elaborazione duplicazione impostazioni associazione con gestionale tra aziende:" + ex.ToString(), Utility.ClsStrutture.enumTipoErrore.ERR_001);
                return false;
            }
        }

        /// <summary>
        /// Rejects copying a company onto itself, using an exact, case-sensitive string comparison,
        /// with ERR_426 at level ERR_000. A null origin throws inside the try and gives false.
        /// </summary>
        private static bool ValidaDuplicazione(string dbBusinessOrigine, string dbBusinessDestinazione)
        {
            const string NomeMetodo = "ValidaDuplicazione";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                if (dbBusinessOrigine.Equals(dbBusinessDestinazione))
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, clsErrori.enumTipoErrore.ERR_426, Utility.ClsStrutture.enumTipoErrore.ERR_000);
                    return false;
                }
                else
                    return true;

            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, "Si è verificata la seguente eccezione nella routine di validazione duplicazione associazione categorie-oggetti tra aziende:" + ex.ToString(), Utility.ClsStrutture.enumTipoErrore.ERR_001);
                return false;
            }
        }

        /// <summary>
        /// Copies an existing association (source series, register and iProgressivo) to the
        /// selected series and register under a new progressive, for the same company, object and
        /// category. The archiving, folder and barcode flags are created as false. Any exception
        /// gives false with no report.
        /// </summary>
        public static bool DuplicaAssociazioneCategorieOggetto(int iCategoriaSel, string aziendaBus, string codiceOggetto, string serie, string registro,
            string strTipologiaOggetto, int iProgressivo, string tabellaGestionale, string serieSel, string registroSel, string sfiltroWhere, Nullable<int> wmt_Codice)
        {
            bool result = true;
            try
            {
                // Stops when a row with the target type, series, register and filter already
                // exists for this category.
                if (!ValidateAssociazioneCategorie_OggettiGestionaleTipo(iCategoriaSel, aziendaBus, codiceOggetto, strTipologiaOggetto, serieSel, registroSel, sfiltroWhere, true, true, false)) return false;

                // Starting value only. The creation call overwrites it with the progressive it
                // assigned.
                int newProgressivo = iProgressivo;
                if (!CreazioneAssociazioneCategorie_OggettiGestionale(aziendaBus, codiceOggetto, iCategoriaSel, strTipologiaOggetto, serieSel, registroSel,
                    false, false, false, out newProgressivo, tabellaGestionale, sfiltroWhere, wmt_Codice))
                    return false;

                // Field links are read with the source key: old progressive, register and series,
                // in that argument order.
                DB.BUS_Link_CampiOggetto_CampiCategoria_Collection assCampiColl = DB.BUS_Link_CampiOggetto_CampiCategoria.GetByTestata(aziendaBus, codiceOggetto, iCategoriaSel, iProgressivo, registro, serie);
                if (assCampiColl != null)
                {
                    foreach (DB.BUS_Link_CampiOggetto_CampiCategoria assCampi in assCampiColl)
                    {
                        // Each field link is re-created under the new progressive and the selected
                        // series and register. The first failure returns false, and links already
                        // inserted stay in place.
                        if (!CreazioneAssociazioneCampiCategorie_CampiGestionale(aziendaBus, codiceOggetto, newProgressivo, iCategoriaSel, serieSel, registroSel, assCampi.NomeCampoBus,
                            Convert.ToInt32(assCampi.CodiceCampoBed)))
                            return false;
                    }
                }
                result = true;
            }
            catch { result = false; }

            return result;
        }

        /// <summary>
        /// Builds one field-link record and inserts it. The data layer's return value is not
        /// checked, so the method returns true unless an exception is thrown.
        /// </summary>
        public static bool CreazioneAssociazioneCampiCategorie_CampiGestionale(string codAzienda, string codOggetto, int progressivo, int codCategoria, string serie, string registro, string nomeCampoBusiness, int codCampoBusinessFile)
        {
            const string NomeMetodo = "CreazioneAssociazioneCampiCategorie_CampiGestionale";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                DB.BUS_Link_CampiOggetto_CampiCategoria input = new DB.BUS_Link_CampiOggetto_CampiCategoria();
                input.AziendaBusiness = codAzienda;
                input.CodOggetto = codOggetto;
                input.ProgressivoTipo = progressivo;
                input.CodCategoria = codCategoria;
                input.Serie = serie;
                input.Registro = registro;
                input.NomeCampoBus = nomeCampoBusiness;
                input.CodiceCampoBed = codCampoBusinessFile;

                input.Insert();
                return true;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, "Si è verificata la seguente eccezione nella routine di creazione associazione campi del gestionale - campi " + ClsFramework.TipoProgramma + ":" + ex.ToString(), Utility.ClsStrutture.enumTipoErrore.ERR_001);
                return false;
            }
        }

        /// <summary>
        /// funzione che serve a controllare se le associazioni richieste non siano già presenti
        /// </summary>
        public static bool ValidateAssociazioneCategorie_OggettiGestionaleTipo(
            int codCategoria, string codAziendaBusiness, string codOggetto, string tipologiaOggetto, string serie, string registro, string FiltroWhere,
            bool bControllaTipoOggettoNonPresente, bool bValidaSingoleColonne, bool bChiamatoInternamenteAForm)
        {
            const string NomeMetodo = "ValidateAssociazioneCategorie_OggettiGestionale";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {

                // The only check this method makes. When bControllaTipoOggettoNonPresente is set,
                // any existing row with the same type, category, series, register and filter fails
                // with ERR_427. Otherwise it returns true without querying.
                if (bControllaTipoOggettoNonPresente)
                {
                    DB.BUS_LinkOggettiCategorie_Collection interCollTestata = DB.BUS_LinkOggettiCategorie.GetByTipo(codAziendaBusiness, codOggetto, tipologiaOggetto, codCategoria, serie, registro, FiltroWhere);
                    if (interCollTestata != null && interCollTestata.Count > 0)
                    {
                        GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, clsErrori.enumTipoErrore.ERR_427, Utility.ClsStrutture.enumTipoErrore.ERR_000, tipologiaOggetto);
                        return false;
                    }
                }

                return true;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, "Si è verificata la seguente eccezione nella routine di validazione salvataggio associazione categorie " + ex.ToString(), Utility.ClsStrutture.enumTipoErrore.ERR_001);
                return false;
            }
        }

        /// <summary>
        /// restituisce il massimo progressivo dell'oggetto in tabella degli oggetti del gestionale.
        /// usato nella funzioine di inserimento delle associazioni codice oggetto e categoria
        /// </summary>
        public static bool TrovaNextProgressivo(string codAzienda, string codOggetto, out int progressivoRestituito)
        {
            const string NomeMetodo = "TrovaNextProgressivo";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            int result = -1;
            try
            {
                // Uses DB.BUS_Oggetti.GetMax for the company and object. A return of -1 is treated
                // as failure and reported as ERR_428. Any other value is passed back unchanged.
                int prog = DB.BUS_Oggetti.GetMax(codAzienda, codOggetto);

                if (prog != -1)
                    result = prog;
                else
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, clsErrori.enumTipoErrore.ERR_428, Utility.ClsStrutture.enumTipoErrore.ERR_001);
                    progressivoRestituito = result;
                    return false;
                }

                progressivoRestituito = result;
                return true;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, "Si è verificata la seguente eccezione nella routine di ricerca progressivo oggetto:" + ex.ToString(), Utility.ClsStrutture.enumTipoErrore.ERR_001);
                progressivoRestituito = result;
                return false;
            }
        }



        /// <summary>
        /// Creates a new header in this order: resolve the management table, get the progressive,
        /// work out the three flags, insert, then clear automatic archiving and barcode on the
        /// other categories. The assigned progressive comes back through progressivoReturned, which
        /// is -1 on most failures that happen before a progressive is found.
        /// </summary>
        public static bool CreazioneAssociazioneCategorie_OggettiGestionale(string codAzienda, string codOggetto, int codCategoria, string tipologiaOggetto,
            string serie, string registro, bool bArchiviazioneAutomatica, bool bFascicolazioneAutomatica, bool bArchiviazioneTramiteBarcode, out int progressivoReturned,
            string tabellaGestionale, string sfiltroWhere, Nullable<int> wmt_Codice)
        {
            const string NomeMetodo = "CreazioneAssociazioneCategorie_OggettiGestionale";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            int result = -1;
            try
            {
                bool? archiviazioneAutomatica;
                bool? fascicolazioneAutomatica;
                bool archiviazioneBarcode;

                ClsBusOggetti oggetti = ClsBusOggetti.GetByPK(codOggetto);

                // A blank table name is replaced by the object's default table from the catalogue.
                // If the object is not in the catalogue, the method fails with ERR_429.
                if (tabellaGestionale.Trim().Equals(string.Empty))
                {
                    if (oggetti != null)
                        tabellaGestionale = oggetti.TabellaGestionale;
                    else
                    {
                        GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, clsErrori.enumTipoErrore.ERR_429, Utility.ClsStrutture.enumTipoErrore.ERR_000, codOggetto);
                        progressivoReturned = result;
                        return false;
                    }
                }


                // Without a progressive number the association cannot be keyed, so the method
                // stops with ERR_430.
                if (!TrovaNextProgressivo(codAzienda, codOggetto, out result))
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, clsErrori.enumTipoErrore.ERR_430, Utility.ClsStrutture.enumTipoErrore.ERR_001, codOggetto);
                    progressivoReturned = result;
                    return false;
                }

                // A flag is on only when both requested and allowed by the object. For example, a
                // request for automatic archiving with AmmetteArchAuto false gives false.
                if (bArchiviazioneAutomatica)
                {
                    if (oggetti.AmmetteArchAuto)
                        archiviazioneAutomatica = true;
                    else
                        archiviazioneAutomatica = false;
                }
                else
                    archiviazioneAutomatica = false;

                // A failure while reading the existing folder flag stops creation before anything
                // is inserted.
                if (!GestioneFlagFascicoloAutomatico(codAzienda, codOggetto, tipologiaOggetto, serie, registro, out bool bImpostabile, out bool valoreFlagFascicolo_Riga))
                {
                    progressivoReturned = result;
                    return false;
                }

                // When an existing row's value can be used, it takes precedence over the requested
                // folder flag. Otherwise the same request-and-allowed rule as the other flags
                // applies.
                if (bImpostabile)
                    fascicolazioneAutomatica = valoreFlagFascicolo_Riga;
                else if (bFascicolazioneAutomatica)
                {
                    if (oggetti.AmmetteFascAuto)
                        fascicolazioneAutomatica = true;
                    else
                        fascicolazioneAutomatica = false;
                }
                else
                    fascicolazioneAutomatica = false;

                if (bArchiviazioneTramiteBarcode)
                {
                    if (oggetti.AmmetteArchConBarcode)
                        archiviazioneBarcode = true;
                    else
                        archiviazioneBarcode = false;
                }
                else
                    archiviazioneBarcode = false;


                try
                {
                    // The company goes straight into the field. The rest goes through properties,
                    // which set the same fields.
                    ClsTestaAssociazioneCategoriaGestionale associazione = new ClsTestaAssociazioneCategoriaGestionale(senderStatico);
                    associazione._AziendaBusiness = codAzienda;
                    associazione.CodOggetto = codOggetto;
                    associazione.ProgressivoTipo = result;
                    associazione.CodCategoria = codCategoria;
                    associazione.TipologiaOggetto = tipologiaOggetto;
                    associazione.Serie = serie;
                    associazione.ArchiviazioneAutomatica = (bool)archiviazioneAutomatica;
                    associazione.FascicoloAutomatico = (bool)fascicolazioneAutomatica;
                    associazione.ArchiviazioneConBarcode = archiviazioneBarcode;
                    associazione.TabellaGestionale = tabellaGestionale;
                    associazione.Registro = registro;
                    associazione.FiltroWhere = sfiltroWhere;
                    associazione.wmt_Codice = wmt_Codice;
                    // Insert returns 0 when Valida rejects a length or the data layer inserts
                    // nothing. The progressive is still passed back, but the method reports
                    // failure.
                    if (associazione.Insert() == 0)
                    {
                        progressivoReturned = result;
                        return false;
                    }
                }
                catch (Exception ex)
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, clsErrori.enumTipoErrore.ERR_431, Utility.ClsStrutture.enumTipoErrore.ERR_001, ex.ToString());
                    progressivoReturned = result;
                    return false;
                }

                // associazione di tipo automatica
                if ((bool)archiviazioneAutomatica == true)
                    GestioneUnivocitaArchiviazioneAutomatica(codAzienda, codOggetto, tipologiaOggetto, codCategoria, serie, registro);

                // Barcode archiving follows the same rule: only the new category keeps it.
                if (archiviazioneBarcode == true)
                    GestioneUnivocitaArchiviazioneTramiteBarcode(codAzienda, codOggetto, tipologiaOggetto, codCategoria, serie, registro);


                progressivoReturned = result;
                return true;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, "Si è verificata la seguente eccezione nella routine di creazione associazione oggetti del gestionale - categorie " + ClsFramework.TitoloProgramma + ":" + ex.ToString(), Utility.ClsStrutture.enumTipoErrore.ERR_001);
                progressivoReturned = -1;
                return false;
            }
        }

        /// <summary>
        /// Sets ArchiviazioneConBarcode to false on every other category's row for the same key and
        /// saves each with Update. The Update results are not checked. Returns true unless an
        /// exception is thrown.
        /// </summary>
        public static bool GestioneUnivocitaArchiviazioneTramiteBarcode(string codAzienda, string codOggetto, string tipologiaOggetto, int codCategoria, string serie, string registro)
        {
            const string NomeMetodo = "GestioneUnivocitaArchiviazioneTramiteBarcode";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                TestaAssociazioneCategoriaGestionale_Collection collRes = GetByDiversoDaCategoria(codAzienda, codOggetto, tipologiaOggetto, serie, registro, codCategoria);
                foreach (ClsTestaAssociazioneCategoriaGestionale classeRiga in collRes)
                {
                    classeRiga.ArchiviazioneConBarcode = false;
                    classeRiga.Update();
                }
                return true;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, "Si è verificata la seguente eccezione nella routine di Gestione Univocita Archiviazione Tramite Barcode:" + ex.ToString(), Utility.ClsStrutture.enumTipoErrore.ERR_001);
                return false;
            }
        }

        /// <summary>
        /// Same as the barcode version but for ArchiviazioneAutomatica. Because of the
        /// null-and-count guard, no matching rows simply means nothing to update.
        /// </summary>
        public static bool GestioneUnivocitaArchiviazioneAutomatica(string codAzienda, string codOggetto, string tipologiaOggetto, int codCategoria, string serie, string registro)
        {
            const string NomeMetodo = "GestioneUnivocitaArchiviazioneAutomatica";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                TestaAssociazioneCategoriaGestionale_Collection collRes = GetByDiversoDaCategoria(codAzienda, codOggetto, tipologiaOggetto, serie, registro, codCategoria);
                if (collRes != null && collRes.Count > 0)
                {
                    foreach (ClsTestaAssociazioneCategoriaGestionale classeRiga in collRes)
                    {
                        classeRiga.ArchiviazioneAutomatica = false;
                        classeRiga.Update();
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, "Si è verificata la seguente eccezione nella routine di gestione univocità archiviazione automatica in update del record:" + ex.ToString(), Utility.ClsStrutture.enumTipoErrore.ERR_001);
                return false;
            }
        }

        /// <summary>
        /// Reads the associations for the same company, object, type, series and register through
        /// the five-filter GetBy. Returns true when the read completes. An exception is reported,
        /// both out values are set to false, and it returns false.
        /// </summary>
        public static bool GestioneFlagFascicoloAutomatico(string azienda, string oggetto, string tipologiaOggetto, string serie, string registro, out bool bImpostabile, out bool valoreFlagFascicolo_Riga)
        {
            const string NomeMetodo = "GestioneFlagFascicoloAutomatico";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                valoreFlagFascicolo_Riga = false;
                bImpostabile = false;

                TestaAssociazioneCategoriaGestionale_Collection coll = (TestaAssociazioneCategoriaGestionale_Collection)GetBy(azienda, oggetto, tipologiaOggetto, serie, registro);

                if (coll.Count == 0)
                    bImpostabile = false;
                else
                {
                    bImpostabile = true;
                    valoreFlagFascicolo_Riga = coll[0].FascicoloAutomatico;
                }


                bImpostabile = false;
                valoreFlagFascicolo_Riga = false;
                return true;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, "Si è verificata la seguente eccezione nella routine di gestione flag fascicolo automatico:" + ex.ToString(), Utility.ClsStrutture.enumTipoErrore.ERR_001);
                valoreFlagFascicolo_Riga = false;
                bImpostabile = false;
                return false;
            }
        }


        #endregion


        #region " Prelevamento dati "

        /// <summary>
        /// Finds the management table to read data from for one association. bTabellaTrovata is
        /// true and the table name is set only when a row matches and the table has columns in the
        /// company's database. The messages are shown only when bVisMsgTabNonTrovata is set. Both
        /// out values start as not found.
        /// </summary>
        public static bool GetTabellaGestionalePerRecuperoDatiTipo(string azienda, string oggetto, int progressivoTipo, int codCategoria, string serie, string registro, string FiltroWhere, bool bVisMsgTabNonTrovata, out bool bTabellaTrovata, out string tabellaGestionale)
        {
            const string NomeMetodo = "GetTabellaGestionalePerRecuperoDati";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            tabellaGestionale = string.Empty;
            bTabellaTrovata = false;

            try
            {
                // Uses the narrowest query. The progressive number is passed in the third position
                // of GetByTipo.
                TestaAssociazioneCategoriaGestionale_Collection coll = GetByTipo(azienda, oggetto, progressivoTipo, codCategoria, serie, registro, FiltroWhere);


                if (coll.Count == 0)
                {
                    if (bVisMsgTabNonTrovata)
                        GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, clsErrori.enumTipoErrore.ERR_432, Utility.ClsStrutture.enumTipoErrore.ERR_000, oggetto, azienda, codCategoria.ToString(), serie, registro);
                    return false;
                }
                else
                {
                    // When several rows match, the first one's table is used.
                    tabellaGestionale = coll[0].TabellaGestionale;

                    if (VerificaEsistenzaTabellaInDbBusiness(azienda, tabellaGestionale) == false)
                    {
                        if (bVisMsgTabNonTrovata)
                            GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, clsErrori.enumTipoErrore.ERR_433, Utility.ClsStrutture.enumTipoErrore.ERR_000, tabellaGestionale, oggetto, azienda, codCategoria.ToString(), serie, registro);

                        // A table with no columns in the company's database is reported as ERR_433
                        // and not returned, so callers never get a name they cannot read from.
                        tabellaGestionale = string.Empty;
                        return false;
                    }

                    bTabellaTrovata = true;
                    return true;
                }
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, "Si è verificata la seguente eccezione nella routine di ricerca tabella gestionale per recupero dati:" + ex.ToString(), Utility.ClsStrutture.enumTipoErrore.ERR_001);
                return false;
            }
        }

        /// <summary>
        /// A table counts as existing when listing its columns in the company's management database
        /// returns at least one.
        /// </summary>
        private static bool VerificaEsistenzaTabellaInDbBusiness(string aziendaBus, string tabellaGestionale)
        {
            ClsFiltro lsFil = new ClsFiltro();
            if (lsFil.GetAllCololumns(aziendaBus, tabellaGestionale).Count == 0)
                return false;

            return true;
        }

        /// <summary>
        /// True only when the object's catalogue row holds exactly "S". An object missing from the
        /// catalogue reports ERR_434 and gives false.
        /// </summary>
        public static bool IsGestioneArchiviazioneAutomaticaAmmessa(string codOggetto)
        {
            const string NomeMetodo = "GestioneUnivocitaArchiviazioneAutomatica";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                DB.BUS_Oggetti oggGor = DB.BUS_Oggetti.GetByPk(codOggetto);
                if (oggGor != null)
                {
                    if (oggGor.AmmetteArchAuto.Equals("S"))
                        return true;
                    else
                        return false;
                }
                else
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, clsErrori.enumTipoErrore.ERR_434, Utility.ClsStrutture.enumTipoErrore.ERR_000, codOggetto);
                    return false;
                }
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, "Si è verificata la seguente eccezione nella routine di verifica gestione archiviazione automatica ammessa: " + ex.ToString(), Utility.ClsStrutture.enumTipoErrore.ERR_001);
                return false;
            }
        }

        /// <summary>
        /// Same rule as the automatic-archiving check, applied to AmmetteArchConBarcode.
        /// </summary>
        public static bool IsGestioneArchiviazioneTramiteBarcodeAmmessa(string codOggetto)
        {
            const string NomeMetodo = "IsGestioneArchiviazioneTramiteBarcodeAmmessa";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                DB.BUS_Oggetti oggetto = DB.BUS_Oggetti.GetByPk(codOggetto);
                if (oggetto != null)
                {
                    if (oggetto.AmmetteArchConBarcode.Equals("S"))
                        return true;
                    else
                        return false;
                }
                else
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, clsErrori.enumTipoErrore.ERR_434, Utility.ClsStrutture.enumTipoErrore.ERR_000, codOggetto);
                    return false;
                }
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, "Si è verificata la seguente eccezione nella routine di verifica gestione archiviazione tramite barcode ammessa: " + ex.ToString(), Utility.ClsStrutture.enumTipoErrore.ERR_001);
                return false;
            }
        }

        /// <summary>
        /// Same rule as the automatic-archiving check, applied to AmmetteFascAuto.
        /// </summary>
        public static bool IsGestioneFascicoloAutomaticoAmmesso(string codOggetto)
        {
            const string NomeMetodo = "IsGestioneFascicoloAutomaticoAmmesso";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                DB.BUS_Oggetti oggGor = DB.BUS_Oggetti.GetByPk(codOggetto);
                if (oggGor != null)
                {
                    if (oggGor.AmmetteFascAuto.Equals("S"))
                        return true;
                    else
                        return false;
                }
                else
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, clsErrori.enumTipoErrore.ERR_434, Utility.ClsStrutture.enumTipoErrore.ERR_000, codOggetto);
                    return false;
                }
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, "Si è verificata la seguente eccezione nella routine di verifica gestione fascicolo automatico ammessa: " + ex.ToString(), Utility.ClsStrutture.enumTipoErrore.ERR_001);
                return false;
            }
        }
        #endregion

        #region " Collection Class "
        /// <summary>
        /// List of headers with an extra paging total. No method here sets
        /// TotaleRighePerPaginazione, so it keeps its default of 0 unless a caller assigns it.
        /// </summary>
        [Serializable()]
        public class TestaAssociazioneCategoriaGestionale_Collection : List<ClsTestaAssociazioneCategoriaGestionale>
        {
            private int _totaleRighePerPaginazione;
            public int TotaleRighePerPaginazione
            {
                get { return _totaleRighePerPaginazione; }
                set { _totaleRighePerPaginazione = value; }
            }
        }
        #endregion


    }
}
