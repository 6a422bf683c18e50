/*
 * Holds one schedule configuration in a form that UI binding can observe and moves it to and from
 * DB.DIFF_Schedulazione. The configuration covers login, date range, company, business object,
 * document types, code range and a multiple-assignment flag. Each notifying setter raises
 * PropertyChanged only when the value really changes and marks isChange, which load, save and
 * delete clear again afterwards. setDIFF_Schedulazione_New builds a default object with id 0;
 * setDIFF_Schedulazione_Save inserts such an object and updates any other, in both cases inside
 * one transaction. GetDIFF_Schedulazione(int) fills this instance from one row, while
 * GetDIFF_Schedulazione() loads all rows into m_coll, which GetDIFF_SchedulazioneIndex then reads,
 * so the list must be loaded before indexing.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using ChilkatWrapper;
using Utility;
using GestoreMessaggi;
using System.ComponentModel;

namespace GestoreFramework
{
    public class clsDIFF_Schedulazione : Cls_Base, INotifyPropertyChanged
    {
        private const string NomeClasse = "ClsDIFF_Schedulazione";
        /// <summary>
        /// Cache filled by GetDIFF_Schedulazione(). Each load replaces it, and a failed load sets
        /// it to null.
        /// </summary>
        List<clsDIFF_Schedulazione> m_coll = new List<clsDIFF_Schedulazione>();
        public static Object senderStatico;

        public clsDIFF_Schedulazione()
            : base()
        {
        }

        public clsDIFF_Schedulazione(Object sender)
            : base(sender)
        {
        }

        /// <summary>
        /// Set to true by every notifying setter, including during loading. Save, load and delete
        /// reset it to false.
        /// </summary>
        public bool isChange { get; set; }

        public bool isNew { get; set; }

        private int? _id = null;

        public int? id
        {
            get { return _id; }
            set
            {
                // Pattern shared by the notifying properties: compare first, so assigning the same
                // value raises no event and leaves isChange untouched.
                if (_id != value)
                {
                    _id = value;
                    NotifyPropertyChanged("id");
                }
            }
        }

        private string _login = null;

        public string Login
        {
            get { return _login; }
            set
            {
                if (_login != value)
                {
                    _login = value;
                    NotifyPropertyChanged("Login");
                }
            }
        }

        private string _password = null;

        public string Password
        {
            get { return _password; }
            set
            {
                if (_password != value)
                {
                    _password = value;
                    NotifyPropertyChanged("Password");
                }
            }
        }

        private DateTime? _dataIni = null;

        public DateTime? DataIni
        {
            get { return _dataIni; }
            set
            {
                if (_dataIni != value)
                {
                    _dataIni = value;
                    NotifyPropertyChanged("DataIni");
                }
            }
        }

        private DateTime? _dataFine = null;

        public DateTime? DataFine
        {
            get { return _dataFine; }
            set
            {
                if (_dataFine != value)
                {
                    _dataFine = value;
                    NotifyPropertyChanged("DataFine");
                }
            }
        }

        private string _dittaBF = null;

        public string DittaBF
        {
            get { return _dittaBF; }
            set
            {
                if (_dittaBF != value)
                {
                    _dittaBF = value;
                    NotifyPropertyChanged("dittaBF");
                }
            }
        }

        private string _oggettoBusiness = null;

        public string OggettoBusiness
        {
            get { return _oggettoBusiness; }
            set
            {
                if (_oggettoBusiness != value)
                {
                    _oggettoBusiness = value;
                    NotifyPropertyChanged("OggettoBusiness");
                }
            }
        }

        private string _elencoTipiDoc = null;

        public string ElencoTipiDoc
        {
            get { return _elencoTipiDoc; }
            set
            {
                if (_elencoTipiDoc != value)
                {
                    _elencoTipiDoc = value;
                    NotifyPropertyChanged("ElencoTipiDoc");
                }
            }
        }

        private string _codIni = null;

        public string CodIni
        {
            get { return _codIni; }
            set
            {
                if (_codIni != value)
                {
                    _codIni = value;
                    NotifyPropertyChanged("codIni");
                }
            }
        }

        private string _codFine = null;

        public string CodFine
        {
            get { return _codFine; }
            set
            {
                if (_codFine != value)
                {
                    _codFine = value;
                    NotifyPropertyChanged("codFine");
                }
            }
        }

        private bool _assMultipla;

        public bool assMultipla
        {
            get { return _assMultipla; }
            set
            {
                if (_assMultipla != value)
                {
                    _assMultipla = value;
                    NotifyPropertyChanged("assMultipla");
                }
            }
        }

        public event PropertyChangedEventHandler PropertyChanged;

        /// <summary>
        /// Marks the object as changed before raising the event, so handlers already see isChange
        /// set.
        /// </summary>
        private void NotifyPropertyChanged(String info)
        {
            isChange = true;
            OnPropertyChanged(new PropertyChangedEventArgs(info));
        }

        /// <summary>
        /// Forwards new event args with the same property name to subscribers. With no subscribers,
        /// nothing is raised.
        /// </summary>
        protected virtual void OnPropertyChanged(PropertyChangedEventArgs e)
        {
            if (PropertyChanged != null)
            {
                PropertyChanged(this, new PropertyChangedEventArgs(e.PropertyName));
            }
        }

        /// <summary>
        /// Saves the object passed in, which need not be this instance. Only an id of exactly 0
        /// means new, and then a new id comes from DB.DIFF_Schedulazione.getMaxid. Any other id,
        /// null included, takes the update path with that id. Returns false when validation fails
        /// or when an exception is reported.
        /// </summary>
        public bool setDIFF_Schedulazione_Save(clsDIFF_Schedulazione clsDiffSche)
        {
            string nomeMetodo = "SetDIFF_Schedulazione";
            string chiamante =
                  GestoreFramework.Cls_Base.GetChiamante(NomeClasse, nomeMetodo);

            bool vNew = (clsDiffSche.id == 0) ? true : false;
            try
            {
                this.isNew = false;
                TnetSqlCommandCollection cc = new TnetSqlCommandCollection();
                DB.DIFF_Schedulazione bfu = new DB.DIFF_Schedulazione();
                if (vNew)
                {
                    bfu.Id = DB.DIFF_Schedulazione.getMaxid();
                }
                else
                {
                    bfu.Id = clsDiffSche.id;
                }
                if (validate(clsDiffSche))
                {
                    bfu.Login = clsDiffSche.Login;
                    bfu.Password = clsDiffSche.Password;
                    bfu.DataIni = clsDiffSche.DataIni;
                    bfu.DataFine = clsDiffSche.DataFine;
                    bfu.DittaBF = clsDiffSche.DittaBF;
                    bfu.OggettoBusiness = clsDiffSche.OggettoBusiness;
                    bfu.ElencoTipiDoc = clsDiffSche.ElencoTipiDoc;
                    bfu.codIni = clsDiffSche.CodIni;
                    bfu.codFine = clsDiffSche.CodFine;
                    // The boolean flag is stored as "S" or "N", and both loaders read it back from
                    // these letters.
                    bfu.assMultipla = ((clsDiffSche.assMultipla == true) ? "S" : "N");

                    // Only one command is queued, but it still runs through ExecuteTransaction.
                    if (vNew)
                        cc.AddCommand(bfu.GetInsertCommand());
                    else
                        cc.AddCommand(bfu.GetUpdateCommand());

                    TnetSql.ExecuteTransaction(cc);
                    // Writing the id back lets a second save of the same object take the update
                    // path instead of inserting again.
                    clsDiffSche.id = bfu.Id;
                    isChange = false;
                    return true;
                }
                else
                {
                    return false;
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, ex.ToString(),
                    ClsStrutture.enumTipoErrore.eccezione);
                return false;
            }
        }

        /// <summary>
        /// Checks run in order, and the first failure is reported as a controlled error. DittaBF
        /// and Login are rejected only when equal to string.Empty, so null passes, while
        /// OggettoBusiness is rejected only when null.
        /// </summary>
        private bool validate(clsDIFF_Schedulazione obj)
        {
            string nomeMetodo = "validate";
            string chiamante =
                  GestoreFramework.Cls_Base.GetChiamante(NomeClasse, nomeMetodo);

            if (obj.DittaBF == string.Empty)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, clsErrori.enumTipoErrore.dittabfNonPresente,
                    ClsStrutture.enumTipoErrore.erroreControllato);

                return false;
            }
            if (obj.Login == string.Empty)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, clsErrori.enumTipoErrore.utenteDataInizioNonPresente
                    , ClsStrutture.enumTipoErrore.erroreControllato);
                return false;
            }
            if (obj.OggettoBusiness == null)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, clsErrori.enumTipoErrore.utenteDataFineNonPresente
                    , ClsStrutture.enumTipoErrore.erroreControllato);
                return false;
            }
            return true;
        }

        /// <summary>
        /// Returns a new object filled with defaults for the current user and company; this
        /// instance is only marked as changed. The company code comes from ClsBusDitte for the
        /// current DittaBusiness and AziendaBusiness, so a failing lookup ends in a reported error
        /// and null.
        /// </summary>
        public clsDIFF_Schedulazione setDIFF_Schedulazione_New()
        {
            string nomeMetodo = "SetDIFF_Schedulazione";
            string chiamante =
                  GestoreFramework.Cls_Base.GetChiamante(NomeClasse, nomeMetodo);
            try
            {
                clsDIFF_Schedulazione clsDiffSche = new clsDIFF_Schedulazione();

                // setDIFF_Schedulazione_Save reads id 0 as the sign to insert.
                clsDiffSche.id = 0;
                clsDiffSche.Login = ClsFramework.UtenteBusiness;
                clsDiffSche.Password = "";
                clsDiffSche.DataIni = DateTime.Now;
                clsDiffSche.DataFine = Convert.ToDateTime("2099/12/31");
                clsDiffSche.DittaBF = ClsBusDitte.GetByDittaBusiness
                    (ClsFramework.DittaBusiness, ClsFramework.AziendaBusiness).DittaBed;
                clsDiffSche.OggettoBusiness = "DOC_MAG";
                clsDiffSche.ElencoTipiDoc = "";
                clsDiffSche.CodIni = "0";
                clsDiffSche.CodFine = "999999999";
                clsDiffSche.isNew = true;
                clsDiffSche.assMultipla = false;
                isChange = true;
                return clsDiffSche;

            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, ex.ToString(),
                    ClsStrutture.enumTipoErrore.eccezione);
                return null;
            }
        }

        /// <summary>
        /// Reads from the list loaded by GetDIFF_Schedulazione(). An index at or past the end gives
        /// null, while a negative index throws from the List indexer, as does a null list left by a
        /// failed load.
        /// </summary>
        public clsDIFF_Schedulazione GetDIFF_SchedulazioneIndex(int index)
        {
            if (index >= m_coll.Count)
                return null;
            else
                return m_coll[index];
        }

        /// <summary>
        /// Loads one row into this instance and returns this. When no row is found, the current
        /// values stay as they were and this is still returned.
        /// </summary>
        public clsDIFF_Schedulazione GetDIFF_Schedulazione(int id)
        {
            string chiamante = GetChiamante(NomeClasse, "GetoDiffSche");
            try
            {
                DB.DIFF_Schedulazione method = DB.DIFF_Schedulazione.GetByPk(id);
                if (method != null)
                {
                    this.id = method.Id;
                    Login = method.Login;
                    Password = method.Password;
                    DataIni = method.DataIni;
                    DataFine = method.DataFine;
                    CodIni = method.codIni;
                    CodFine = method.codFine;
                    DittaBF = method.DittaBF;
                    OggettoBusiness = method.OggettoBusiness;
                    ElencoTipiDoc = method.ElencoTipiDoc;
                    // Only an exact "S" gives true here, unlike the list loader, where anything
                    // but "N" does. A null stored value throws after the earlier fields are
                    // already overwritten, and the method returns null.
                    assMultipla = ((method.assMultipla.Equals("S")) ? true : false);
                }
                // Cleared after the setters above have set it, so a freshly loaded object starts
                // as unchanged.
                isChange = false;
                return this;
            }
            catch (Exception exception)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, exception.ToString(), ClsStrutture.enumTipoErrore.eccezione);
                return null;
            }
        }

        /// <summary>
        /// Rebuilds m_coll from all rows and returns it. On an exception the list becomes null and
        /// null is returned.
        /// </summary>
        public List<clsDIFF_Schedulazione> GetDIFF_Schedulazione()
        {
            string nomeMetodo = "GetDIFF_SchedulazioneTranneCorrente";
            string chiamante =
                 GestoreFramework.Cls_Base.GetChiamante(NomeClasse, nomeMetodo);
            DB.DIFF_Schedulazione_Collection coll = new DB.DIFF_Schedulazione_Collection();
            // The list is replaced before the query, so rows from an earlier load never mix with
            // the new ones.
            m_coll = new List<clsDIFF_Schedulazione>();
            try
            {
                coll = DB.DIFF_Schedulazione.GetAllCollection();
                if (m_coll != null)
                {
                    foreach (DB.DIFF_Schedulazione diffSchedulazione in coll)
                    {
                        clsDIFF_Schedulazione clsDiffSche = new clsDIFF_Schedulazione();
                        clsDiffSche.id = diffSchedulazione.Id;
                        clsDiffSche.Login = diffSchedulazione.Login;
                        clsDiffSche.Password = diffSchedulazione.Password;
                        clsDiffSche.DataIni = diffSchedulazione.DataIni;
                        clsDiffSche.DataFine = diffSchedulazione.DataFine;
                        clsDiffSche.DittaBF = diffSchedulazione.DittaBF;
                        clsDiffSche.OggettoBusiness = diffSchedulazione.OggettoBusiness;
                        clsDiffSche.ElencoTipiDoc = diffSchedulazione.ElencoTipiDoc;
                        clsDiffSche.CodIni = diffSchedulazione.codIni;
                        clsDiffSche.CodFine = diffSchedulazione.codFine;
                        // Anything other than "N", null included, reads as true.
                        clsDiffSche.assMultipla = ((diffSchedulazione.assMultipla == "N") ? false : true);
                        m_coll.Add(clsDiffSche);
                    }
                }
                isChange = false;
            }
            catch (Exception ex)
            {
                m_coll = null;
                ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, ex.ToString(),
                    ClsStrutture.enumTipoErrore.eccezione);
            }
            return m_coll;
        }

        /// <summary>
        /// Fetches the row by key and deletes it. Any exception makes the method report it and
        /// return false.
        /// </summary>
        public bool EliminaDIFF_Schedulazione(int id)
        {
            string chiamante = GetChiamante(NomeClasse, "EliminaUtente");
            bool flag = true;
            try
            {
                DB.DIFF_Schedulazione.GetByPk(id).Delete();
                isChange = false;
            }
            catch (Exception exception)
            {
                flag = false;
                ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, exception.ToString(), ClsStrutture.enumTipoErrore.eccezione);
            }
            return flag;
        }

        /// <summary>
        /// Returns the DB layer's answer unchanged, scoped to the current AziendaBusiness.
        /// </summary>
        public string checkField(string TableName,string ColumnName)
        {
            return DB.DB_InfoBus.ChekCampo(TableName, ColumnName, ClsFramework.AziendaBusiness);
        }
    }
}
