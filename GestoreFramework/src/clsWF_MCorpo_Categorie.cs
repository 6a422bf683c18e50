/*
 * Maps WF_Mod_Corpo_Categorie rows between the DB layer's records and bindable objects. GetByPk
 * reads every row for one codiceWmc and turns each into an instance. ValorizzaRecordByDB turns an
 * instance back into a new DB record. Each property setter raises PropertyChanged only when the
 * value really changes. Failures are reported through ClsGestioneMessaggi.GeneraErrore, with the
 * static senderStatico as sender.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using GestoreMessaggi;
using Utility;
using DB;

namespace GestoreFramework
{
    public class clsWF_MCorpo_Categorie : Cls_Base, INotifyPropertyChanged, ICloneable
    {
        /// <summary>
        /// Static, so one sender serves every error report made by this class, whatever instance or
        /// call led to it.
        /// </summary>
        public static object senderStatico;
        private const string NomeClasse = "clsWF_MCorpo_Categorie";

        public event PropertyChangedEventHandler PropertyChanged;

        protected void OnPropertyChanged(string PropertyName)
        {
            if (PropertyChanged != null)
            {
                PropertyChanged(this, new PropertyChangedEventArgs(PropertyName));
            }
        }

        private int _codiceTp;//	wmg_codiceTp	int
        private int _codiceWmc;//	wmg_codiceWmc	int
        private bool _flgObblig;//	wmg_flgObblig	char(1)

        public int codiceTp
        {
            get { return _codiceTp; }
            set
            {
                if (value != _codiceTp)
                {
                    _codiceTp = value;
                    OnPropertyChanged("codiceTp");
                }
            }
        }
        public int codiceWmc
        {
            get { return _codiceWmc; }
            set
            {
                if (value != _codiceWmc)
                {
                    _codiceWmc = value;
                    OnPropertyChanged("codiceWmc");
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
        /// Categorie del task (null se il task non ne ha)
        /// </summary>
        public static List<clsWF_MCorpo_Categorie> GetByPk(int codiceWmc)
        {
            string methodName = "GetByPk";
            string chiamante = GetChiamante(NomeClasse, methodName);
            try
            {
                DB.WF_Mod_Corpo_Categorie_Collection dbEnt = DB.WF_Mod_Corpo_Categorie.GetByPk(codiceWmc);
                // Only a null collection from the DB layer gives null; a DB collection with no
                // rows gives an empty list, not null.
                if (dbEnt == null)
                {
                    return null;
                }
                List<clsWF_MCorpo_Categorie> rVal = new List<clsWF_MCorpo_Categorie>();
                foreach (DB.WF_Mod_Corpo_Categorie item in dbEnt)
                {
                    clsWF_MCorpo_Categorie cat = new clsWF_MCorpo_Categorie();
                    // Nullable DB codes become 0 when null. The flag column reads true only for
                    // "S", so "N", null or any other value gives false.
                    cat.codiceTp = item.wmg_codiceTp ?? 0;
                    cat.codiceWmc = item.wmg_codiceWmc ?? 0;
                    cat.flgObblig = item.wmg_flgObblig == "S";
                    rVal.Add(cat);
                }
                return rVal;
            }
            catch (Exception exc)
            {
                // Any exception is reported as a Bloccante error with its full text and then
                // returned as null, so callers cannot tell a failure from a null DB result.
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, exc.ToString(), Utility.ClsStrutture.enumTipoErrore.Bloccante);
                return null;
            }
        }

        public DB.WF_Mod_Corpo_Categorie ValorizzaRecordByDB()
        {
            // Builds a new record on each call rather than updating a loaded one. true is written
            // as "S" and false as "N", so a flag that GetByPk read as false from a null column is
            // saved back as "N".
            return new DB.WF_Mod_Corpo_Categorie
            {
                wmg_codiceTp = this.codiceTp,
                wmg_codiceWmc = this.codiceWmc,
                wmg_flgObblig = this.flgObblig ? "S" : "N"
            };
        }

        public object Clone()
        {
            // Shallow copy: all three data fields are value types, so the clone's data is
            // independent. The PropertyChanged delegate is copied too, so the clone notifies the
            // same subscribers.
            return this.MemberwiseClone();
        }
    }
}
