/*
 * Maps the rows that link a flow (CodiceWmt) to its categories (CodiceTp), each with a flag,
 * between WF_Mod_Testa_Categorie DB records and bindable objects. GetByPk only forwards to
 * GetCollectionByWmp_CodiceWmt, which reads all rows for one flow and converts each one with
 * GetDB. ValorizzaRecordByDB goes the other way, building a new DB record from an instance.
 * Setters raise PropertyChanged only on a real change, and errors go to GeneraErrore with the
 * static senderStatico.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using GestoreMessaggi;
using Utility;
using DB;

namespace GestoreFramework
{
    public class clsWF_MTesta_Categorie : Cls_Base, INotifyPropertyChanged
    {
        public static object senderStatico;
        private const string NomeClasse = "clsWF_MTesta_Categorie";

        public event PropertyChangedEventHandler PropertyChanged;

        protected void OnPropertyChanged(string PropertyName)
        {
            if (PropertyChanged != null)
            {
                PropertyChanged(this, new PropertyChangedEventArgs(PropertyName));
            }
        }

        private int _CodiceWmt;//	wmp_CodiceWmt	int
        private int _CodiceTp;//	wmp_CodiceTp	int
        private bool _flgObblig;//	wmp_flgObblig	char(1)

        public int CodiceWmt
        {
            get { return _CodiceWmt; }
            set
            {
                if (value != _CodiceWmt)
                {
                    _CodiceWmt = value;
                    OnPropertyChanged("CodiceWmt");
                }
            }
        }
        public int CodiceTp
        {
            get { return _CodiceTp; }
            set
            {
                if (value != _CodiceTp)
                {
                    _CodiceTp = value;
                    OnPropertyChanged("CodiceTp");
                }
            }
        }
        public bool flgObblig
        {
            get { return _flgObblig; }
            set
            {
                if (value != _flgObblig)
                {
                    _flgObblig = value;
                    OnPropertyChanged("flgObblig");
                }
            }
        }

        /// <summary>
        /// Categorie del flusso (null se il flusso non ne ha)
        /// </summary>
        public static clsWF_MTesta_Categorie_Collection GetByPk(int CodiceWmt)
        {
            // Same result as GetCollectionByWmp_CodiceWmt, including null on a null DB result or
            // an error.
            return GetCollectionByWmp_CodiceWmt(CodiceWmt);
        }

        /// <summary>
        /// Categorie del flusso (null se il flusso non ne ha)
        /// </summary>
        public static clsWF_MTesta_Categorie_Collection GetCollectionByWmp_CodiceWmt(int CodiceWmt)
        {
            string methodName = "GetCollectionByWmp_CodiceWmt";
            string chiamante = GetChiamante(NomeClasse, methodName);
            try
            {
                DB.WF_Mod_Testa_Categorie_Collection dbEnt = DB.WF_Mod_Testa_Categorie.GetByPk(CodiceWmt);
                // Null only when the DB layer returns null; a DB collection with no rows gives an
                // empty collection.
                if (dbEnt == null)
                {
                    return null;
                }
                clsWF_MTesta_Categorie_Collection rVal = new clsWF_MTesta_Categorie_Collection();
                foreach (DB.WF_Mod_Testa_Categorie item in dbEnt)
                {
                    rVal.Add(GetDB(item));
                }
                return rVal;
            }
            catch (Exception exc)
            {
                // The exception text is reported as Bloccante and the method returns null, so
                // callers must check for null both for a missing DB result and for a failure.
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, exc.ToString(), Utility.ClsStrutture.enumTipoErrore.Bloccante);
                return null;
            }
        }

        public static clsWF_MTesta_Categorie GetDB(DB.WF_Mod_Testa_Categorie db)
        {
            clsWF_MTesta_Categorie rVal = new clsWF_MTesta_Categorie();
            // Null codes become 0 and only "S" reads as true. For example, a row with wmp_CodiceTp
            // null and wmp_flgObblig null gives CodiceTp 0 and flgObblig false.
            rVal.CodiceWmt = db.wmp_CodiceWmt ?? 0;
            rVal.CodiceTp = db.wmp_CodiceTp ?? 0;
            rVal.flgObblig = db.wmp_flgObblig == "S";
            return rVal;
        }

        public DB.WF_Mod_Testa_Categorie ValorizzaRecordByDB()
        {
            // Writes the flag back as "S" or "N", so the row from that example is saved with
            // CodiceTp 0 and "N".
            return new DB.WF_Mod_Testa_Categorie
            {
                wmp_CodiceWmt = this.CodiceWmt,
                wmp_CodiceTp = this.CodiceTp,
                wmp_flgObblig = this.flgObblig ? "S" : "N"
            };
        }
    }

    [Serializable]
    public class clsWF_MTesta_Categorie_Collection : List<clsWF_MTesta_Categorie>
    {
        /// <summary>
        /// Not set by the loader in this class, so it stays 0 on the collections that loader
        /// returns.
        /// </summary>
        private int _totaleRighePerPaginazione;

        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }
}
