/*
 * Wraps one DB.WF_Mod_Corpo record, which its messages call a workflow activity, as an object that
 * raises PropertyChanged when its values change. Static readers query the DB layer, convert each
 * record through GetDB, and return a single object, a List or a clsWF_MCorpo_Collection. Insert,
 * Update and Delete go the other way: they build a record with ValorizzaRecordByDB and hand it to
 * the DB layer, and Insert and Update run the testPreSalva checks first. Yes/no columns are stored
 * as "S"/"N" strings and exposed as bools. Each data-access method catches exceptions, reports
 * them through ClsGestioneMessaggi.GeneraErrore and returns null, -1 or an empty result.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.ComponentModel;
using GestoreMessaggi;
using Utility;
using DB;

namespace GestoreFramework
{
    /// <summary>
    /// Each instance holds the columns of one record plus its category links in oCorpo_Cat. The
    /// setters below compare the new value with the current one before storing it, so
    /// PropertyChanged fires only on a real change.
    /// </summary>
    public class clsWF_MCorpo : Cls_Base, INotifyPropertyChanged, ICloneable
    {
        /// <summary>
        /// Static, so one value is shared by every instance and every static method; it is passed
        /// as the sender to GeneraErrore by the readers and by the validation methods. Being a
        /// static object field it is null until some code assigns it.
        /// </summary>
        public static object senderStatico;
        private const string NomeClasse = "clsWF_MCorpo";

        /// <summary>
        /// Category links of this activity. Of the readers shown, only the list overload of GetDB
        /// fills this list; it is also the list checked for duplicate codiceTp values in
        /// testPreSalva.
        /// </summary>
        public List<clsWF_MCorpo_Categorie> oCorpo_Cat;

        public event PropertyChangedEventHandler PropertyChanged;

        /// <summary>
        /// The null check is required because an event with no subscribers is null, and invoking it
        /// would throw NullReferenceException.
        /// </summary>
        protected void OnPropertyChanged(string PropertyName)
        {
            if (PropertyChanged != null)
            {
                PropertyChanged(this, new PropertyChangedEventArgs(PropertyName));
            }
        }

        public event EventHandler OnAdd;
        /// <summary>
        /// Raises OnAdd with this instance as sender and null event data, and only when at least
        /// one handler is attached.
        /// </summary>
        public void Add(clsWF_MCorpo_Categorie item)
        {
            if (OnAdd != null)
            {
                OnAdd(this, null);
            }
        }

        /// <summary>
        /// Strings start as "" so that the Length and Trim calls in testPreSalva do not hit null on
        /// a fresh object. _wmc_CodiceEmail is not set and stays null, so a new object fails the
        /// e-mail type check until it is assigned.
        /// </summary>
        public clsWF_MCorpo()
        {
            this._codGruppo = "";
            this._codice = 0;
            this._CodiceWmt = 0;
            this._nome = "";
            this._descrAtt = "";
            this._email = "";
            this._flgAbiliNote = false;
            this._flgCancPrevTask = false;
            this._flgDistattivo = false;
            this._flgChiusura = false;
            this._flgDocuFull = false;
            this._ggStima = 0;
            this._padreId = 0;
            this._nRiga = 0;
            oCorpo_Cat = new List<clsWF_MCorpo_Categorie>();
        }

        public int _codice;//	wmc_codice	int	Unchecked
        private int _nRiga;//	wmc_nRiga	int	Unchecked
        private int _CodiceWmt;//	wmc_CodiceWmt	int	Unchecked
        private string _nome;//	wmc_nome	varchar(50)	Unchecked
        private string _descrAtt;//	wmc_descrAtt	varchar(50)	Unchecked
        private string _email;//	wmc_email	varchar(150)	Unchecked
        private string _codGruppo;//	wmc_CodGruppo	varchar(50)	Unchecked
        private bool _flgChiusura;//	wmc_flgChiusura	char(1)	Unchecked
        private bool _flgDocuFull;//	wmc_flgDocuFull	char(1)	Unchecked
        private bool _flgDistattivo;//	wmc_flgDistattivo	char(1)	Unchecked
        private int _ggStima;//	wmc_ggStima	int	Unchecked
        private int _padreId;//	wmc_padreId	int	Checked
        private bool _flgCancPrevTask;//	wmc_flgCancPrevTask	varchar(1)	Checked
        private bool _flgAbiliNote;//	wmc_flgAbiliNote	varchar(1)	Checked
        private string _wmc_CodiceEmail;//	wmc_CodiceEmail	varchar(3)	Checked

        public bool created { get; set; }
        public bool deleted { get; set; }

        /// <summary>
        /// Assigning the value the property already holds is silent. For example, GetDB assigning 0
        /// to a new object raises nothing and runs no side effects.
        /// </summary>
        public int codice
        {
            get { return _codice; }
            set
            {
                if (value != codice)
                {
                    _codice = value;
                    OnPropertyChanged("codice");
                }
            }
        }
        public int nRiga
        {
            get { return _nRiga; }
            set
            {
                if (value != nRiga)
                {
                    _nRiga = value;
                    OnPropertyChanged("nRiga");
                }
            }
        }
        public int CodiceWmt
        {
            get { return _CodiceWmt; }
            set
            {
                if (value != CodiceWmt)
                {
                    _CodiceWmt = value;
                    OnPropertyChanged("CodiceWmt");
                }
            }
        }
        /// <summary>
        /// The change notification carries the name "wmc_nome", so a listener that filters by name
        /// must match that string for this property.
        /// </summary>
        public string nome
        {
            get { return _nome; }
            set
            {
                if (value != nome)
                {
                    _nome = value;
                    OnPropertyChanged("wmc_nome");
                }
            }
        }
        public string descrAtt
        {
            get { return _descrAtt; }
            set
            {
                if (value != descrAtt)
                {
                    _descrAtt = value;
                    OnPropertyChanged("descrAtt");
                }
            }
        }
        public string email
        {
            get { return _email; }
            set
            {
                if (value != email)
                {
                    _email = value;
                    OnPropertyChanged("email");
                }
            }
        }
        /// <summary>
        /// The change notification uses "CodGruppo" with a capital C, which is not the exact
        /// property name.
        /// </summary>
        public string codGruppo
        {
            get { return _codGruppo; }
            set
            {
                if (value != codGruppo)
                {
                    _codGruppo = value;
                    OnPropertyChanged("CodGruppo");
                }
            }
        }
        public bool flgChiusura
        {
            get { return _flgChiusura; }
            set
            {
                if (value != flgChiusura)
                {
                    _flgChiusura = value;
                    OnPropertyChanged("flgChiusura");
                }
            }
        }
        public bool flgDocuFull
        {
            get { return _flgDocuFull; }
            set
            {
                if (value != flgDocuFull)
                {
                    _flgDocuFull = value;
                    OnPropertyChanged("flgDocuFull");
                }
            }
        }
        public bool flgDistattivo
        {
            get { return this._flgDistattivo; }
            set
            {
                if (value != _flgDistattivo)
                {
                    _flgDistattivo = value;
                    OnPropertyChanged("flgDistattivo");
                }
            }
        }
        public int ggStima
        {
            get { return _ggStima; }
            set
            {
                if (value != ggStima)
                {
                    _ggStima = value;
                    OnPropertyChanged("ggStima");
                }
            }
        }
        /// <summary>
        /// Changing padreId to 0 also sets nRiga to 0 through its property, which raises the nRiga
        /// notification before the padreId one. For example, with padreId 3 and nRiga 5, assigning
        /// 0 leaves both at 0. If padreId is already 0, assigning 0 changes nothing and nRiga is
        /// kept.
        /// </summary>
        public int padreId
        {
            get { return _padreId; }
            set
            {
                if (value != padreId)
                {
                    _padreId = value;
                    if (value == 0)
                    {
                        this.nRiga = value;
                    }
                    OnPropertyChanged("padreId");
                }
            }//	wmc_padreId	int	Checked
        }
        /// <summary>
        /// Absolute value of _padreId: -4 gives 4 and 4 gives 4. It has no setter and raises no
        /// notification of its own when padreId changes.
        /// </summary>
        public int padreidOrder  
        {
            get
            {
                if (this._padreId < 0)
                {
                    return this._padreId * -1;
                }
                else
                {
                    return this._padreId;
                }
            }
        }
        public bool flgCancPrevTask
        {
            get
            {
                return this._flgCancPrevTask;
            }
            set
            {
                if (value != flgCancPrevTask)
                {
                    this._flgCancPrevTask = value;
                    OnPropertyChanged("flgCancPrevTask");
                }
            }
        }
        public bool flgAbiliNote
        {
            get
            {
                return this._flgAbiliNote;
            }
            set
            {
                if (value != flgAbiliNote)
                {
                    this._flgAbiliNote = value;
                    OnPropertyChanged("flgAbiliNote");
                }
            }
        }
        public string wmc_CodiceEmail
        {
            get
            {
                return this._wmc_CodiceEmail;
            }
            set
            {
                if (value != this._wmc_CodiceEmail)
                {
                    this._wmc_CodiceEmail = value;
                    OnPropertyChanged("wmc_CodiceEmail");
                }
            }
        }

        /// <summary>
        /// Passes Codice unchanged to the DB layer's single-record GetByPk. It returns null both
        /// when no record exists and after an error; only the error case also raises a Bloccante
        /// message.
        /// </summary>
        public static clsWF_MCorpo GetByPk_cod(object Codice)
        {
            string methodName = "GetByPK";
            string chiamante = GetChiamante(NomeClasse, methodName);
            try
            {
                DB.WF_Mod_Corpo dbEnt = DB.WF_Mod_Corpo.GetByPk(Codice);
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

        /// <summary>
        /// The int overload of the DB layer returns a collection, so the result goes through the
        /// list GetDB, which also loads each row's categories. It returns null if the collection is
        /// null or an error occurs.
        /// </summary>
        public static List<clsWF_MCorpo> GetByPk(int Codice)
        {
            string methodName = "GetByPK";
            string chiamante = GetChiamante(NomeClasse, methodName);
            try
            {
                DB.WF_Mod_Corpo_Collection dbEnt = DB.WF_Mod_Corpo.GetByPk(Codice);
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

        public static clsWF_MCorpo GetByPk(object par_wmc_nRiga, object idTestata)
        {
            string methodName = "GetByPK";
            string chiamante = GetChiamante(NomeClasse, methodName);
            try
            {
                // Unboxing casts: both arguments must be boxed ints. A boxed long or a string
                // throws InvalidCastException, which the catch reports as Bloccante, and the
                // method returns null.
                DB.WF_Mod_Corpo dbEnt = DB.WF_Mod_Corpo.GetByPk((int)par_wmc_nRiga, (int)idTestata);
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

        /// <summary>
        /// Copies a record into a new object through the public setters. No one has subscribed to
        /// the new object yet, so the notifications raised here reach no listener. Nullable ints
        /// become 0, and a null group code becomes "" so the Trim in testPreSalva is safe.
        /// </summary>
        public static clsWF_MCorpo GetDB(WF_Mod_Corpo db)
        {
            string methodName = "GetDB";
            string chiamante = GetChiamante(NomeClasse, methodName);
            try
            {
                clsWF_MCorpo rVal = new clsWF_MCorpo();
                rVal.codGruppo = db.wmc_CodGruppo ?? "";
                rVal.codice = db.wmc_codice ?? 0;
                rVal.CodiceWmt = db.wmc_CodiceWmt ?? 0;
                rVal.descrAtt = db.wmc_descrAtt;
                rVal.email = db.wmc_email;
                // A flag is true when its first character is 'S': "S" and "SI" give true, while
                // "N", "" and null give false.
                rVal.flgAbiliNote = !string.IsNullOrEmpty(db.wmc_flgAbiliNote) && db.wmc_flgAbiliNote[0] == 'S';
                rVal.flgCancPrevTask = !string.IsNullOrEmpty(db.wmc_flgCancPrevTask) && db.wmc_flgCancPrevTask[0] == 'S';
                rVal.flgDistattivo = !string.IsNullOrEmpty(db.wmc_flgDistattivo) && db.wmc_flgDistattivo[0] == 'S';
                rVal.flgChiusura = !string.IsNullOrEmpty(db.wmc_flgChiusura) && db.wmc_flgChiusura[0] == 'S';
                rVal.flgDocuFull = !string.IsNullOrEmpty(db.wmc_flgDocuFull) && db.wmc_flgDocuFull[0] == 'S';
                rVal.ggStima = db.wmc_ggStima ?? 0;
                // nRiga is set before padreId. For a record with wmc_nRiga 4 and a null
                // wmc_padreId, padreId is assigned 0, which equals its current value, so the
                // setter does nothing and nRiga stays 4.
                rVal.nRiga = db.wmc_nRiga ?? 0;
                rVal.padreId = db.wmc_padreId ?? 0;
                rVal.nome = db.wmc_nome;
                rVal.wmc_CodiceEmail = db.wmc_CodiceEmail;
                return rVal;
            }
            catch (Exception exc)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, exc.ToString(), Utility.ClsStrutture.enumTipoErrore.Bloccante);
                return null;
            }
        }

        /// <summary>
        /// Builds one object per row with the same column mapping as the single overload and then
        /// loads that row's categories. Any exception, including one in a category query, discards
        /// the whole list and returns null.
        /// </summary>
        private static List<clsWF_MCorpo> GetDB(DB.WF_Mod_Corpo_Collection db)
        {
            string methodName = "GetDB";
            string chiamante = GetChiamante(NomeClasse, methodName);
            try
            {
                List<clsWF_MCorpo> rVal = new List<clsWF_MCorpo>();
                // The cast relies on WF_Mod_Corpo_Collection being a List of WF_Mod_Corpo.
                // Otherwise InvalidCastException goes to the catch.
                foreach (DB.WF_Mod_Corpo item in (List<DB.WF_Mod_Corpo>)db)
                {
                    clsWF_MCorpo singRVal = new clsWF_MCorpo();
                    singRVal.codGruppo = item.wmc_CodGruppo ?? "";
                    singRVal.codice = item.wmc_codice ?? 0;
                    singRVal.CodiceWmt = item.wmc_CodiceWmt ?? 0;
                    singRVal.descrAtt = item.wmc_descrAtt;
                    singRVal.email = item.wmc_email;
                    // Here the whole string must equal "S", so "SI" gives false, which differs
                    // from the first-character test in the single-record overload.
                    singRVal.flgAbiliNote = item.wmc_flgAbiliNote.ToString() == "S";
                    singRVal.flgCancPrevTask = item.wmc_flgCancPrevTask.ToString() == "S";
                    singRVal.flgDistattivo = item.wmc_flgDistattivo.ToString() == "S";
                    singRVal.flgChiusura = item.wmc_flgChiusura.ToString() == "S";
                    singRVal.flgDocuFull = item.wmc_flgDocuFull.ToString() == "S";
                    singRVal.ggStima = item.wmc_ggStima ?? 0;
                    singRVal.nRiga = item.wmc_nRiga ?? 0;
                    singRVal.padreId = item.wmc_padreId ?? 0;
                    singRVal.nome = item.wmc_nome;
                    singRVal.wmc_CodiceEmail = item.wmc_CodiceEmail;
                    // One extra query per row, keyed by the row's codice. A null collection leaves
                    // oCorpo_Cat empty, as the constructor created it.
                    DB.WF_Mod_Corpo_Categorie_Collection categorieColl = DB.WF_Mod_Corpo_Categorie.GetByPk(singRVal.codice);
                    if (categorieColl != null)
                    {
                        foreach (DB.WF_Mod_Corpo_Categorie itemCat in (List<DB.WF_Mod_Corpo_Categorie>)categorieColl)
                        {
                            clsWF_MCorpo_Categorie singCat = new clsWF_MCorpo_Categorie();
                            singCat.codiceTp = itemCat.wmg_codiceTp ?? 0;
                            singCat.codiceWmc = itemCat.wmg_codiceWmc ?? 0;
                            singCat.flgObblig = itemCat.wmg_flgObblig.ToString() == "S";
                            singRVal.oCorpo_Cat.Add(singCat);
                        }
                    }
                    rVal.Add(singRVal);
                }
                return rVal;
            }
            catch (Exception exc)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, exc.ToString(), Utility.ClsStrutture.enumTipoErrore.Bloccante);
                return null;
            }
        }

        /// <summary>
        /// Returns the distinct group codes of the rows the DB layer returns for CodiceWF, in
        /// first-seen order. A null argument returns an empty list without querying, and an error
        /// also yields an empty list, never null.
        /// </summary>
        public static List<string> GetGruppiByWF(int? CodiceWF)
        {
            if (!CodiceWF.HasValue)
            {
                return new List<string>();
            }
            string methodName = "GetGruppiByWF";
            string chiamante = GetChiamante(NomeClasse, methodName);
            try
            {
                List<string> rVal = new List<string>();
                DB.WF_Mod_Corpo_Collection dbEnt = DB.WF_Mod_Corpo.GetByPk(CodiceWF.Value);
                if (dbEnt != null)
                {
                    foreach (DB.WF_Mod_Corpo item in (List<DB.WF_Mod_Corpo>)dbEnt)
                    {
                        // List.Contains uses ordinal, case-sensitive string equality, so "ADM" and
                        // "adm" are both kept. A null group code is added at most once.
                        if (!rVal.Contains(item.wmc_CodGruppo))
                        {
                            rVal.Add(item.wmc_CodGruppo);
                        }
                    }
                }
                return rVal;
            }
            catch (Exception exc)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, exc.ToString(), Utility.ClsStrutture.enumTipoErrore.Bloccante);
                return new List<string>();
            }
        }

        #region Routine di salvataggio
        /// <summary>
        /// Returns the DB layer's Insert result, or -1 when validation fails or an exception is
        /// caught.
        /// </summary>
        public int Insert()
        {
            string methodName = "Insert";
            string chiamante = GetChiamante(NomeClasse, methodName);
            try
            {
                // Validation runs before the new codice is assigned, so the self-parent check in
                // testPreSalva sees the codice the object holds at call time, which is 0 for an
                // object built by the constructor.
                if (!testPreSalva())
                {
                    return -1;
                }
                // The next code is the current maximum plus one: with a maximum of 41 the new
                // record gets 42. Assigning it through the property raises PropertyChanged for
                // codice.
                codice = DB.WF_Mod_Corpo.GetMax() + 1;
                DB.WF_Mod_Corpo oggDB = ValorizzaRecordByDB();
                return oggDB.Insert();
            }
            catch (Exception exc)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(base.senderPerGestore, chiamante, exc.ToString(), Utility.ClsStrutture.enumTipoErrore.Bloccante);
                return -1;
            }
        }

        /// <summary>
        /// Writes the current state under the codice already held, such as one loaded by GetDB. It
        /// returns the DB layer's Update result, or -1 on a failed check or an exception.
        /// </summary>
        public int Update()
        {
            string methodName = "Update";
            string chiamante = GetChiamante(NomeClasse, methodName);
            try
            {
                if (!testPreSalva())
                {
                    return -1;
                }
                DB.WF_Mod_Corpo oggDB = ValorizzaRecordByDB();
                return oggDB.Update();
            }
            catch (Exception exc)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(base.senderPerGestore, chiamante, exc.ToString(), Utility.ClsStrutture.enumTipoErrore.Bloccante);
                return -1;
            }
        }

        /// <summary>
        /// The record is built only after ValidaCancellazione returns true. The result is the DB
        /// layer's Delete value, or -1 when the check fails or an exception occurs.
        /// </summary>
        public int Delete()
        {
            string methodName = "Delete";
            string chiamante = GetChiamante(NomeClasse, methodName);
            try
            {
                if (ValidaCancellazione())
                {
                    DB.WF_Mod_Corpo oggDB = ValorizzaRecordByDB();
                    return oggDB.Delete();
                }
                return -1;
            }
            catch (Exception exc)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(base.senderPerGestore, chiamante, exc.ToString(), Utility.ClsStrutture.enumTipoErrore.Bloccante);
                return -1;
            }
        }
        #endregion

        #region Metodi di appoggio
        /// <summary>
        /// Reverse of GetDB: each bool becomes "S" or "N". A load-and-save round trip therefore
        /// stores "N" for any flag that was not read as true, including null or "SI" read by the
        /// list overload. A null nome makes ToString throw, and the catch returns null.
        /// </summary>
        public DB.WF_Mod_Corpo ValorizzaRecordByDB()
        {
            string methodName = "ValorizzaRecordByDB";
            string chiamante = GetChiamante(NomeClasse, methodName);
            try
            {
                DB.WF_Mod_Corpo risVal =
                new DB.WF_Mod_Corpo
                {
                    wmc_CodGruppo = this.codGruppo,
                    wmc_codice = this.codice,
                    wmc_CodiceWmt = this.CodiceWmt,
                    wmc_descrAtt = this.descrAtt,
                    wmc_email = this.email,
                    wmc_flgAbiliNote = this.flgAbiliNote ? "S" : "N",
                    wmc_flgCancPrevTask = this.flgCancPrevTask ? "S" : "N",
                    wmc_flgDistattivo = this.flgDistattivo ? "S" : "N",
                    wmc_flgChiusura = this.flgChiusura ? "S" : "N",
                    wmc_flgDocuFull = this.flgDocuFull ? "S" : "N",
                    wmc_ggStima = this.ggStima,
                    wmc_nRiga = this.nRiga,
                    wmc_padreId = this.padreId,
                    wmc_nome = this.nome.ToString(),
                    wmc_CodiceEmail = this.wmc_CodiceEmail
                };
                return risVal;
            }
            catch (Exception exc)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(base.senderPerGestore, chiamante, exc.ToString(), Utility.ClsStrutture.enumTipoErrore.Bloccante);
                return null;
            }
        }

        /// <summary>
        /// Creates the list only when it is null; an existing list and its entries are kept.
        /// </summary>
        public void corpoCategoria_Nuovo()
        {
            if (this.oCorpo_Cat == null)
            {
                this.oCorpo_Cat = new List<clsWF_MCorpo_Categorie>();
            }
        }

        /// <summary>
        /// testPreDelete
        /// </summary>
        /// <returns></returns>
        internal bool testPreDelete()
        {
            // Looks up activities that refer to this codice. If there is at least one, it shows a
            // Finestra message saying the activity is in use and can only be disabled, then
            // returns false.
            ClsWF_Attivita_Collection attiVM = ClsWF_Attivita.GetBywmc_codice(this._codice);
            if (attiVM != null && attiVM.Count > 0)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, "testPreDelete", "Attenzione l'attività è stata utilizzata all'interno dei workFlow. " + Environment.NewLine
                                                        + "Non è cancellabile." + Environment.NewLine
                                                        + "E' possibile disabilitare tale attività."
                                                        , Utility.ClsStrutture.enumTipoErrore.Finestra);
                return false;
            }
            return true;
        }

        /// <summary>
        /// testPreSalva
        /// </summary>
        /// <returns></returns>
        internal bool testPreSalva()
        {
            // Rules are checked in a fixed order: name, e-mail type, duplicate categories,
            // self-parent, then group. The first failing rule shows one Finestra message and
            // returns false, so a caller never sees more than one message per call.
            if (this._nome.Length == 0)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, "testPreSalvaRiga"
                    , "Nome attività obbligatorio!"
                    , Utility.ClsStrutture.enumTipoErrore.Finestra);
                return false;
            }

            // Null and "" are both treated as a missing e-mail type.
            if (this.wmc_CodiceEmail == null || this.wmc_CodiceEmail.Length == 0)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, "testPreSalvaRiga"
                    , "Tipo e-mail non specificato!"
                    , Utility.ClsStrutture.enumTipoErrore.Finestra);
                return false;
            }
            //
            if (this.oCorpo_Cat != null)
            {
                // Each category is compared with the whole list, so the work grows with the square
                // of the count. With codiceTp values 3, 5, 3, the first item finds two matches and
                // the save is refused.
                foreach (clsWF_MCorpo_Categorie cC in this.oCorpo_Cat)
                {
                    List<clsWF_MCorpo_Categorie> CorpoCatDup = this.oCorpo_Cat.FindAll(x => x.codiceTp == cC.codiceTp);
                    if (CorpoCatDup != null && CorpoCatDup.Count > 1)
                    {
                        ClsGestioneMessaggi.GeneraErrore(senderStatico, "testPreSalvaRiga",
                                            "Attenzione categoria duplicata nell'elenco delle categorie associate al task!"
                                            , Utility.ClsStrutture.enumTipoErrore.Finestra);
                        return false;
                    }
                }
            }
            //
            if (_codice == _padreId && _codice != 0)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, "testPreSalvaRiga",
                                                "Impossibile assegnare come padre l'elemento selezionato!"
                                                , Utility.ClsStrutture.enumTipoErrore.Finestra);
                return false;
            }
            //
            if (this._codGruppo.Trim().Length == 0)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, "testPreSalvaRiga"
                    , "Nessun gruppo utenti impostato!!"
                    , Utility.ClsStrutture.enumTipoErrore.Finestra);
                return false;
            }
            return true;
        }

        public bool ValidaCancellazione()
        {
            return true;
        }
        #endregion

        #region Metodi get All
        /// <summary>
        /// On error it returns the partly filled collection rather than null, so callers always get
        /// a non-null result. Items go through the single-record GetDB, so their oCorpo_Cat lists
        /// are empty.
        /// </summary>
        public static clsWF_MCorpo_Collection GetAll()
        {
            string methodName = "GetAll";
            string chiamante = GetChiamante(NomeClasse, methodName);
            clsWF_MCorpo_Collection rVal = new clsWF_MCorpo_Collection();
            try
            {
                DB.WF_Mod_Corpo_Collection dbEnt = DB.WF_Mod_Corpo.GetAllCollection();
                if (dbEnt != null)
                {
                    foreach (DB.WF_Mod_Corpo item in (List<DB.WF_Mod_Corpo>)dbEnt)
                    {
                        rVal.Add(GetDB(item));
                    }
                }
                return rVal;
            }
            catch (Exception exc)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, exc.ToString(), Utility.ClsStrutture.enumTipoErrore.Bloccante);
                return rVal;
            }
        }

        #region Metodi di appoggio
        /// <summary>
        /// Recupero le attività correnti da utilizzare
        /// </summary>
        /// <param name="idFlusso"></param>
        /// <returns></returns>
        public static clsWF_MCorpo_Collection GetAll(int idFlusso)
        {
            string methodName = "GetAll";
            string chiamante = GetChiamante(NomeClasse, methodName);
            clsWF_MCorpo_Collection rVal = new clsWF_MCorpo_Collection();
            try
            {
                // Asks the DB layer for the active tasks of idFlusso. Conversion and error
                // handling are the same as in the parameterless GetAll, and categories are not
                // loaded.
                DB.WF_Mod_Corpo_Collection dbEnt = DB.WF_Mod_Corpo.GetAllCollectionTaskAttivi(idFlusso);
                if (dbEnt != null)
                {
                    foreach (DB.WF_Mod_Corpo item in (List<DB.WF_Mod_Corpo>)dbEnt)
                    {
                        rVal.Add(GetDB(item));
                    }
                }
                return rVal;
            }
            catch (Exception exc)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, exc.ToString(), Utility.ClsStrutture.enumTipoErrore.Bloccante);
                return rVal;
            }
        }
        /// <summary>
        /// Recupero le attività correnti da utilizzare
        /// </summary>
        /// <param name="codEmail"></param>
        /// <returns></returns>
        public static clsWF_MCorpo_Collection GetAllByCodiceEmail(string codEmail)
        {
            string methodName = "GetAllByCodiceEmail";
            string chiamante = GetChiamante(NomeClasse, methodName);
            clsWF_MCorpo_Collection rVal = new clsWF_MCorpo_Collection();
            try
            {
                // Rows are filtered by codEmail in the DB layer. codEmail is passed as given,
                // including null.
                DB.WF_Mod_Corpo_Collection dbEnt = DB.WF_Mod_Corpo.GetAllByCodiceEmail(codEmail);
                if (dbEnt != null)
                {
                    foreach (DB.WF_Mod_Corpo item in (List<DB.WF_Mod_Corpo>)dbEnt)
                    {
                        rVal.Add(GetDB(item));
                    }
                }
                return rVal;
            }
            catch (Exception exc)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, exc.ToString(), Utility.ClsStrutture.enumTipoErrore.Bloccante);
                return rVal;
            }
        }

        public static clsWF_MCorpo_Collection GetAll_Attivita_LibereAttive()
        {
            string methodName = "GetAll";
            string chiamante = GetChiamante(NomeClasse, methodName);
            clsWF_MCorpo_Collection rVal = new clsWF_MCorpo_Collection();
            try
            {
                // The filter depends on the current ClsFramework.Login, so different users can get
                // different results from the same data.
                DB.WF_Mod_Corpo_Collection dbEnt = DB.WF_Mod_Corpo.GetAllCollectionTaskAttiviVisibili(ClsFramework.Login);
                if (dbEnt != null)
                {
                    foreach (DB.WF_Mod_Corpo item in (List<DB.WF_Mod_Corpo>)dbEnt)
                    {
                        rVal.Add(GetDB(item));
                    }
                }
                return rVal;
            }
            catch (Exception exc)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, exc.ToString(), Utility.ClsStrutture.enumTipoErrore.Bloccante);
                return rVal;
            }
        }
        #endregion
        #endregion

        #region Metodi ulteriori
        public static clsWF_MCorpo GetPrimaAttivitaByPk(object idTestata)
        {
            string methodName = "GetPrimaAttivitaByPk";
            string chiamante = GetChiamante(NomeClasse, methodName);
            try
            {
                // Same unboxing rule as the two-key GetByPk: idTestata must be a boxed int,
                // otherwise the catch returns null.
                DB.WF_Mod_Corpo dbEnt = DB.WF_Mod_Corpo.GetPrimaAttivitaByPk((int)idTestata);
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

        public static clsWF_MCorpo_Collection GetAttivitaSuccessive(object idTestata, object idPadre)
        {
            string methodName = "GetPrimaAttivitaByPk";
            string chiamante = GetChiamante(NomeClasse, methodName);
            clsWF_MCorpo_Collection rVal = new clsWF_MCorpo_Collection();
            try
            {
                // Both arguments go to the DB layer uncast. Each row is converted with the
                // single-record GetDB, and an error returns whatever was collected so far.
                DB.WF_Mod_Corpo_Collection dbEnt = DB.WF_Mod_Corpo.GetAttivitaSuccessiva(idTestata, idPadre);
                if (dbEnt != null)
                {
                    foreach (DB.WF_Mod_Corpo item in (List<DB.WF_Mod_Corpo>)dbEnt)
                    {
                        rVal.Add(GetDB(item));
                    }
                }
                return rVal;
            }
            catch (Exception exc)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, exc.ToString(), Utility.ClsStrutture.enumTipoErrore.Bloccante);
                return rVal;
            }
        }
        #endregion

        #region Clone
        public object Clone()
        {
            // MemberwiseClone copies field references, so the clone's oCorpo_Cat and
            // oCorpo_CatClone start as the same list objects the source holds. clWMCClone is
            // another name for the same copy.
            clsWF_MCorpo clWMC = (clsWF_MCorpo)(this.MemberwiseClone());
            clsWF_MCorpo clWMCClone = clWMC;

            clWMCClone.oCorpo_CatClone.Clear();
            if (clWMCClone.oCorpo_Cat != null && clWMCClone.oCorpo_Cat.Count > 0)
            {
                // Each category is copied with its own Clone, and the results are cast back before
                // being stored in oCorpo_CatClone. oCorpo_Cat itself is not replaced.
                List<Object> oClClone = (from c in clWMCClone.oCorpo_Cat select c.Clone()).ToList();
                clWMCClone.oCorpo_CatClone.Clear();
                foreach (Object oC in oClClone)
                {
                    clWMCClone.oCorpo_CatClone.Add((clsWF_MCorpo_Categorie)oC);
                }
            }
            return clWMCClone;
        }
        /// <summary>
        /// Created by the field initializer when the object is constructed; Clone fills it with
        /// category copies.
        /// </summary>
        public List<clsWF_MCorpo_Categorie> oCorpo_CatClone = new List<clsWF_MCorpo_Categorie>();
        #endregion
    }

    /// <summary>
    /// A List of clsWF_MCorpo with one extra paging value; the readers above return it with their
    /// converted rows.
    /// </summary>
    [Serializable]
    public class clsWF_MCorpo_Collection : List<clsWF_MCorpo>
    {
        private int _totaleRighePerPaginazione;

        /// <summary>
        /// Stored as given and not derived from Count: a page of 20 items can report 350 here.
        /// </summary>
        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }//end class
}
