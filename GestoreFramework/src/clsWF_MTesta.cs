/*
 * Represents a flow record from WF_Mod_Testa and converts it both ways. Every loader goes through
 * the two GetDB overloads, which turn one DB record or a whole DB collection into clsWF_MTesta
 * objects; ValorizzaRecordByDB builds a new DB record from an instance. The loaders differ on
 * failure: GetByPk gives null, while the collection loaders give an empty collection.
 * GetAllCollectionWithBullValue puts a default instance ahead of the active list, and testPreSalva
 * checks the description before a save.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using GestoreMessaggi;
using Utility;
using DB;

namespace GestoreFramework
{
    public class clsWF_MTesta : Cls_Base, INotifyPropertyChanged
    {
        /// <summary>
        /// Shared static sender used by every error report in this class, including the validation
        /// message in testPreSalva.
        /// </summary>
        public static object senderStatico;
        private const string NomeClasse = "clsWF_MTesta";

        public event PropertyChangedEventHandler PropertyChanged;

        protected void OnPropertyChanged(string PropertyName)
        {
            if (PropertyChanged != null)
            {
                PropertyChanged(this, new PropertyChangedEventArgs(PropertyName));
            }
        }

        /// <summary>
        /// Explicit defaults make a blank entry with Codice 0 and an empty, non-null Descrizione;
        /// this is the first item that GetAllCollectionWithBullValue returns.
        /// </summary>
        public clsWF_MTesta()
        {
            this._Codice = 0;
            this._Descrizione = "";
            this._flgBloccoFascCat = false;
            this._flgBloccoDoc = false;
            this._flgAbiliAttPer = false;
        }

        private int _Codice;//	wmt_Codice	int
        private string _Descrizione;//	wmt_Descrizione	varchar
        private bool _flgBloccoFascCat;//	wmt_flgBloccoFascCat	char(1)
        private bool _flgBloccoDoc;//	wmt_flgBloccoDoc	char(1)
        private bool _flgAbiliAttPer;//	wmt_flgAbiliAttPers	char(1)

        public int Codice
        {
            get { return _Codice; }
            set
            {
                if (value != _Codice)
                {
                    _Codice = value;
                    OnPropertyChanged("Codice");
                }
            }
        }
        public string Descrizione
        {
            get { return _Descrizione; }
            set
            {
                if (value != _Descrizione)
                {
                    _Descrizione = value;
                    OnPropertyChanged("Descrizione");
                }
            }
        }
        public bool flgBloccoFascCat
        {
            get { return _flgBloccoFascCat; }
            set
            {
                if (value != _flgBloccoFascCat)
                {
                    _flgBloccoFascCat = value;
                    OnPropertyChanged("flgBloccoFascCat");
                }
            }
        }
        public bool flgBloccoDoc
        {
            get { return _flgBloccoDoc; }
            set
            {
                if (value != _flgBloccoDoc)
                {
                    _flgBloccoDoc = value;
                    OnPropertyChanged("flgBloccoDoc");
                }
            }
        }
        public bool flgAbiliAttPer
        {
            get { return _flgAbiliAttPer; }
            set
            {
                if (value != _flgAbiliAttPer)
                {
                    _flgAbiliAttPer = value;
                    OnPropertyChanged("flgAbiliAttPer");
                }
            }
        }

        /// <summary>
        /// Codice is passed unchanged, as object, to the DB lookup. A null record gives null, and
        /// so does any exception, after a Bloccante error report.
        /// </summary>
        public static clsWF_MTesta GetByPk(object Codice)
        {
            string methodName = "GetByPk";
            string chiamante = GetChiamante(NomeClasse, methodName);
            try
            {
                DB.WF_Mod_Testa dbEnt = DB.WF_Mod_Testa.GetByPk(Codice);
                if (dbEnt != null)
                {
                    return GetDB(dbEnt);
                }
                return null;
            }
            catch (Exception exc)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, exc.ToString(), Utility.ClsStrutture.enumTipoErrore.Bloccante);
                return null;
            }
        }

        public static clsWF_MTesta GetDB(WF_Mod_Testa db)
        {
            clsWF_MTesta rVal = new clsWF_MTesta();
            // A null wmt_Codice becomes 0. Descrizione is copied as is and may be null, unlike the
            // constructor's empty-string default. Each flag reads true only for "S".
            rVal.Codice = db.wmt_Codice ?? 0;
            rVal.Descrizione = db.wmt_Descrizione;
            rVal.flgBloccoFascCat = db.wmt_flgBloccoFascCat == "S";
            rVal.flgBloccoDoc = db.wmt_flgBloccoDoc == "S";
            rVal.flgAbiliAttPer = db.wmt_flgAbiliAttPers == "S";
            return rVal;
        }

        /// <summary>
        /// Never returns null: a null DB collection gives an empty one, so the collection loaders
        /// can return its result directly.
        /// </summary>
        private static clsWF_MTesta_Collection GetDB(DB.WF_Mod_Testa_Collection db)
        {
            clsWF_MTesta_Collection rVal = new clsWF_MTesta_Collection();
            if (db != null)
            {
                foreach (DB.WF_Mod_Testa item in db)
                {
                    rVal.Add(GetDB(item));
                }
            }
            return rVal;
        }

        #region Metodi get All
        public static clsWF_MTesta_Collection GetAllCollection()
        {
            string methodName = "GetAllCollection";
            string chiamante = GetChiamante(NomeClasse, methodName);
            try
            {
                return GetDB(DB.WF_Mod_Testa.GetAllCollection());
            }
            catch (Exception exc)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, exc.ToString(), Utility.ClsStrutture.enumTipoErrore.Bloccante);
                // On error the caller still gets an empty collection, so a list bound to it shows
                // nothing instead of receiving null.
                return new clsWF_MTesta_Collection();
            }
        }

        /// <summary>
        /// Flussi utilizzabili (codice maggiore di zero)
        /// </summary>
        public static clsWF_MTesta_Collection GetAllCollectionAttive()
        {
            string methodName = "GetAllCollectionAttive";
            string chiamante = GetChiamante(NomeClasse, methodName);
            try
            {
                // The DB layer's valid-record query is given the wmt_Descrizione column, and its
                // result is mapped through the collection GetDB. On error an empty collection is
                // returned after a Bloccante report.
                return GetDB(DB.WF_Mod_Testa.GetAllValidiCollection_Ord(DB.WF_Mod_Testa.Columns.wmt_Descrizione));
            }
            catch (Exception exc)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, exc.ToString(), Utility.ClsStrutture.enumTipoErrore.Bloccante);
                return new clsWF_MTesta_Collection();
            }
        }

        /// <summary>
        /// Flussi utilizzabili preceduti da un elemento vuoto (nessun flusso)
        /// </summary>
        public static clsWF_MTesta_Collection GetAllCollectionWithBullValue()
        {
            clsWF_MTesta_Collection rVal = new clsWF_MTesta_Collection();
            rVal.Add(new clsWF_MTesta());
            // GetAllCollectionAttive never returns null, so the result always holds at least the
            // blank item. With three active flows it has four items, with the blank one at index
            // 0.
            rVal.AddRange(GetAllCollectionAttive());
            return rVal;
        }
        #endregion

        #region Metodi di appoggio
        /// <summary>
        /// Builds a fresh record. Each bool flag is written as "S" or "N", so a flag that was read
        /// as false from any non-"S" value is saved back as "N".
        /// </summary>
        public DB.WF_Mod_Testa ValorizzaRecordByDB()
        {
            return new DB.WF_Mod_Testa
            {
                wmt_Codice = this.Codice,
                wmt_Descrizione = this.Descrizione,
                wmt_flgBloccoFascCat = this.flgBloccoFascCat ? "S" : "N",
                wmt_flgBloccoDoc = this.flgBloccoDoc ? "S" : "N",
                wmt_flgAbiliAttPers = this.flgAbiliAttPer ? "S" : "N"
            };
        }

        /// <summary>
        /// testPreSalva
        /// </summary>
        internal bool testPreSalva()
        {
            // Null, empty and whitespace-only descriptions all fail, since "   " trims to length
            // 0. The message uses enumTipoErrore.Finestra, not Bloccante, and passes the method
            // name directly instead of through GetChiamante.
            if (this._Descrizione == null || this._Descrizione.Trim().Length == 0)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, "testPreSalva"
                    , "Descrizione del flusso obbligatoria!"
                    , Utility.ClsStrutture.enumTipoErrore.Finestra);
                return false;
            }
            return true;
        }
        #endregion
    }

    [Serializable]
    public class clsWF_MTesta_Collection : List<clsWF_MTesta>
    {
        /// <summary>
        /// Plain stored value. None of the loaders here sets it, so the collections they return
        /// report 0.
        /// </summary>
        private int _totaleRighePerPaginazione;

        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }
}
