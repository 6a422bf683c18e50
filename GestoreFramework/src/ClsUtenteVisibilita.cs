/*
 * Holds one visibility entry for a category field and converts it to and from the
 * DB.UtenteVisibilita record. The entry carries an attribute value (with operator, second value
 * and ordering), a user or group, and read, write and copy-file flags. The DB record stores these
 * flags as "S" and other letters. Static loaders build lists of entries for a category.
 * SalvaUtentiVisibilitaCategoria validates a whole list, deletes the stored rows for the category
 * and then inserts the list. One ValidaDati overload gathers every message into a string, while
 * the other stops at the first problem and reports it through ClsGestioneMessaggi.
 */
using System;
using System.Collections.Generic;
using System.Data;
using GestoreMessaggi;
using Utility;
using System.Windows.Forms;
using System.Data.SqlClient;

namespace GestoreFramework
{
    public class ClsUtenteVisibilita : Cls_Base
    {
        #region ..:: Costanti/Variabili ::..

        private const string NomeClasse = "ClsUtenteVisibilita";
        /// <summary>
        /// Static and shared by every instance: static methods and several catch blocks pass it as
        /// the sender to ClsGestioneMessaggi.GeneraErrore, so whoever sets it last decides where
        /// those errors are attributed.
        /// </summary>
        public static object senderStatico;

        private int? codCategoria;
        private int? codCampo;
        private string codUtente;
        private string valoreAttributo;
        private string codDitta;
        private int? progessivo;
        private Boolean lettura;
        private Boolean scrittura;
        private Boolean copiafile;
        /// <summary>
        /// Empty by default, so a new entry has no group until one is assigned; ValidaDati(out)
        /// then needs CodUtente instead.
        /// </summary>
        private string codGruppo = "";
        /// <summary>
        /// Defaults to "=" so that entries built in code without an operator still carry one when
        /// mapped to the DB record.
        /// </summary>
        private string operatore = "=";
        /// <summary>
        /// Empty by default; ValidaDati(out) type-checks the second value only when it is
        /// non-empty, so leaving it empty skips that check.
        /// </summary>
        private string valoreAttributo2 = "";
        private short? ordinamento;

        private Boolean copiato = false;

        #endregion

        #region ..:: Costruttori ::..

        public ClsUtenteVisibilita()
        {
        }

        public ClsUtenteVisibilita(Object sender)
            : base(sender)
        {
        }

        #endregion

        #region ..:: Proprietà ::..

        public int? CodCategoria
        {
            get { return codCategoria; }
            set { codCategoria = value; }
        }

        public int? CodCampo
        {
            get { return codCampo; }
            set { codCampo = value; }
        }

        public string CodUtente
        {
            get { return codUtente; }
            set { codUtente = value; }
        }

        public string ValoreAttributo
        {
            get { return valoreAttributo; }
            set { valoreAttributo = value; }
        }

        public string CodDitta
        {
            get { return codDitta; }
            set { codDitta = value; }
        }

        public int? Progessivo
        {
            get { return progessivo; }
            set { progessivo = value; }
        }

        public Boolean Lettura
        {
            get { return lettura; }
            set { lettura = value; }
        }

        public Boolean Scrittura
        {
            get { return scrittura; }
            set { scrittura = value; }
        }

        public Boolean CopiaFile
        {
            get { return copiafile; }
            set { copiafile = value; }
        }

        public string CodGruppo
        {
            get { return codGruppo; }
            set { codGruppo = value; }
        }

        public string Operatore
        {
            get { return operatore; }
            set { operatore = value; }
        }

        public string ValoreAttributo2
        {
            get { return valoreAttributo2; }
            set { valoreAttributo2 = value; }
        }

        public short? Ordinamento
        {
            get { return ordinamento; }
            set { ordinamento = value; }
        }

        public Boolean Copiato
        {
            get { return copiato; }
            set { copiato = value; }
        }

        #endregion

        #region ..:: Funzioni ::..

        #region ..:: Funzioni Pubbliche ::..

        /// <summary>
        /// Returns true when the current login has an authorised row for this category. The DB
        /// query is already filtered by the category, and the loop confirms that a returned row
        /// carries the same CodCategoria. It returns false on no rows, a null table or any
        /// exception.
        /// </summary>
        public static bool GetCategoriaConPermessiEstesiCopiaUtenteDitta(int codCategoria)
        {

            try
            {
                DataTable dt = DB.UtenteVisibilita.GetCategoriaByUtenteDitta(ClsFramework.Login, false, codCategoria, true);
                //se esistono categorie autorizzate trovo il corrispondente su tutte le categorie
                if (dt != null && dt.Rows.Count > 0)
                {
                    foreach (DataRow r in dt.Rows)
                    {
                        // The column is cast straight to int; a non-int value throws, and the
                        // catch turns that into false.
                        if ((int)r["CodCategoria"] == codCategoria)
                        {
                            return true;
                        }
                    }
                }
                return false;
            }
            catch (Exception)
            {
                // Every failure, including the DB call, is silently reported as "no extended
                // permission" rather than as an error.
                return false;
            }
        }

        /// <summary>
        /// Works out the current login's permission on a category by testing levels in a fixed
        /// precedence and returning at the first match. The order is administrator, then owner,
        /// then maintainer, then read-only common to all companies, and otherwise none. Reordering
        /// the checks changes which level a user holding several of them receives.
        /// </summary>
        public static Utility.ClsStrutture.enumPermessi GetPermessoUtenteCategoria(int idCategoria)
        {
            string sMetodo = "GetPermessoUtenteCategoria";
            string sChiamante = GetChiamante(NomeClasse, sMetodo);

            try
            {
                // Administrators short-circuit every database lookup.
                if (ClsFramework.IsAmministratore)
                {
                    return Utility.ClsStrutture.enumPermessi.Admin;
                }

                //Controllo se l'utente è proprietario della categoria
                List<int> ListCategorieInProspVisibility = new List<int>();
                // The final true asks for categories the user owns in the current company; any
                // non-empty result means owner.
                ListCategorieInProspVisibility = DB.TestataProspettiva.GetCategorieAssociateAUtente(ClsFramework.Login, ClsFramework.CodiceDitta,
                                                                                                                                            idCategoria, true);
                if (ListCategorieInProspVisibility != null && ListCategorieInProspVisibility.Count > 0)
                {
                    return Utility.ClsStrutture.enumPermessi.Proprietario;
                }

                //Controllo se l'utente è Manutentore della categoria
                ListCategorieInProspVisibility = new List<int>();
                // The same lookup with false is taken to mean maintainer; it is reached only if
                // the owner lookup found nothing.
                ListCategorieInProspVisibility = DB.TestataProspettiva.GetCategorieAssociateAUtente(ClsFramework.Login, ClsFramework.CodiceDitta,
                                                                                                                                            idCategoria, false);
                if (ListCategorieInProspVisibility != null && ListCategorieInProspVisibility.Count > 0)
                {
                    return Utility.ClsStrutture.enumPermessi.Manutentore;
                }

                // Bisogna controllare se l'autorizzazione è comune a tutte le ditte
                if (DB.UtenteVisibilita.GetByCategoriaUtenteDitta(idCategoria, ClsFramework.Login, false)) //verifica autorizzazioni comuni a tutte le ditte
                {
                    // Reached when the visibility table holds an authorisation for this login on
                    // the category that is not bound to the current company.
                    return Utility.ClsStrutture.enumPermessi.AutoReadOnlyAllDitta;
                }

                return Utility.ClsStrutture.enumPermessi.Nessuno;
            }
            catch (Exception e)
            {
                // An exception is reported as a blocking error and then downgraded to no
                // permission, so callers never see an exception.
                ClsGestioneMessaggi.GeneraErrore(senderStatico, sChiamante, Convert.ToString(e), Utility.ClsStrutture.enumTipoErrore.Bloccante);
                return Utility.ClsStrutture.enumPermessi.Nessuno;
            }
        }

        /// <summary>
        /// Validates this entry for the list save and keeps going after each failure, appending one
        /// line per problem to errore. It returns false if any check failed. It also queries the DB
        /// for the user, the category and the field, so it costs several round trips per entry.
        /// </summary>
        public bool ValidaDati(out string errore)
        {
            string sMetodo = "ValidaDati";
            string sChiamante = GetChiamante(NomeClasse, sMetodo);
            errore = "";
            try
            {
                bool ValidaDati = true;
                // Zero is treated like null, so 0 is never a valid field or category code.
                if (CodCampo == null || CodCampo == 0)
                {
                    errore += "Il Cod. Campo è obbligatorio" + Environment.NewLine;
                    ValidaDati = false;
                }

                if (CodCategoria == null || CodCategoria == 0)
                {
                    errore += "Il Cod. Categoria è obbligatorio" + Environment.NewLine;
                    ValidaDati = false;
                }

                string U = "";
                if (CodUtente != null && !CodUtente.Equals(string.Empty))
                    U = CodUtente;

                string G = "";
                if (codGruppo != null && !codGruppo.Equals(string.Empty))
                    G = codGruppo;

                // Either a user or a group is enough; only both missing is an error.
                if (string.IsNullOrEmpty(G) && string.IsNullOrEmpty(U))
                {
                    errore += "Il Cod. Utente o il Cod. Gruppo è obbligatorio" + Environment.NewLine;
                    ValidaDati = false;
                }


                if (ValoreAttributo == null || ValoreAttributo.Equals(string.Empty))
                {
                    errore += "Il Valore attributo è obbligatorio" + Environment.NewLine;
                    ValidaDati = false;
                }

                try
                {
                    // Only tests convertibility; a null Ordinamento converts to 0 and passes.
                    Convert.ToInt32(Ordinamento);
                }
                catch
                {
                    errore += "Il campo Progressivo AND/OR deve essere un valore intero" + Environment.NewLine;
                    ValidaDati = false;
                }

                // The user "*" is exempt from the existence check, so it is accepted without a
                // matching user row; blanks are skipped here because the user-or-group rule above
                // covers them.
                if (CodUtente != null && !CodUtente.Trim().Equals(string.Empty) && !CodUtente.Trim().Equals("*")
                        && DB.Utenti.GetByPk(CodUtente) == null)
                {
                    errore += "L'utente selezionato non esiste nel DB" + Environment.NewLine;
                    ValidaDati = false;
                }

                if (CodCategoria != null && DB.TestataProspettiva.GetByPk(CodCategoria) == null)
                {
                    errore += "La Categoria selezionata non esiste nel DB" + Environment.NewLine;
                    ValidaDati = false;
                }

                DB.StrutturaProspettive sp = null;
                if (CodCampo != null)
                {
                    // The field is looked up by category and field together, so a field code that
                    // exists only under another category is reported as missing.
                    sp = DB.StrutturaProspettive.GetByPk(CodCategoria, CodCampo);
                    if (sp == null)
                    {
                        errore += "Il campo selezionato non esiste nel DB" + Environment.NewLine;
                        ValidaDati = false;
                    }
                    else
                    {
                        // The value must fit the field's type letter; for example, a value that
                        // fails the check for that letter produces a message naming the type
                        // description and echoing the value in quotes.
                        if (!Tipo.ValidaDefaultTipo(sp.Tipo, ValoreAttributo))
                        {
                            Tipo t1 = Tipo.GetTipoGenericByLettera(sp.Tipo);
                            errore += "Valore non adeguato al tipo di campo " + " Tipo:" + t1.Descrizione + " Valore inserito='" + ValoreAttributo + "'" + Environment.NewLine;
                            ValidaDati = false;
                        }

                        if (!String.IsNullOrEmpty(valoreAttributo2) && !Tipo.ValidaDefaultTipo(sp.Tipo, ValoreAttributo2))
                        {
                            Tipo t1 = Tipo.GetTipoGenericByLettera(sp.Tipo);
                            errore += "Valore non adeguato al tipo di campo " + " Tipo:" + t1.Descrizione + " Valore inserito='" + ValoreAttributo2 + "'" + Environment.NewLine;
                            ValidaDati = false;
                        }
                    }
                }
                // Errors from all checks above are already in errore when this returns false.
                return ValidaDati;
            }
            catch (Exception e)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, sChiamante, Convert.ToString(e), Utility.ClsStrutture.enumTipoErrore.Bloccante);
                return false;
            }
        }

        /// <summary>
        /// Validates this entry for an insert or an edit and stops at the first failure, reporting
        /// it as a blocking error and returning false. Unlike the other overload it requires
        /// CodDitta and CodUtente, and a group cannot stand in for the user. For Modifica, the
        /// category checks are skipped and the value is type-checked against c, so c must be
        /// non-null there; otherwise the resulting exception is reported and false is returned.
        /// </summary>
        public bool ValidaDati(Utility.ClsStrutture.enumOperazione operazione, CorpoCategoria c)
        {
            string sMetodo = "ValidaDati";
            string sChiamante = GetChiamante(NomeClasse, sMetodo);

            string sCorpo = string.Empty;

            try
            {
                // CodDitta must be set and, checked further down, must equal the current company.
                if (CodDitta == null || CodDitta == string.Empty)
                {
                    sCorpo = "Codice Ditta è obbligatorio.";
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, sChiamante, sCorpo, Utility.ClsStrutture.enumTipoErrore.Bloccante);
                    return false;
                }

                if (CodCampo == null || CodCampo == 0)
                {
                    sCorpo = "Il CodCampo è obbligatorio.";
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, sChiamante, sCorpo, Utility.ClsStrutture.enumTipoErrore.Bloccante);
                    return false;
                }

                // The category is mandatory only when inserting; an edit relies on c instead.
                if (operazione == Utility.ClsStrutture.enumOperazione.Inserimento)
                {
                    if (CodCategoria == null || CodCategoria == 0)
                    {
                        sCorpo = "Il CodCategoria è obbligatorio.";
                        ClsGestioneMessaggi.GeneraErrore(senderPerGestore, sChiamante, sCorpo, Utility.ClsStrutture.enumTipoErrore.Bloccante);
                        return false;
                    }
                }

                // There is no "*" exemption here, so the later existence check applies to any
                // non-blank user.
                if (CodUtente == null || CodUtente.Equals(string.Empty))
                {
                    sCorpo = "Il CodUtente è obbligatorio.";
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, sChiamante, sCorpo, Utility.ClsStrutture.enumTipoErrore.Bloccante);
                    return false;
                }

                if (ValoreAttributo == null || ValoreAttributo.Equals(string.Empty))
                {
                    sCorpo = "Il ValoreAttributo è obbligatorio.";
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, sChiamante, sCorpo, Utility.ClsStrutture.enumTipoErrore.Bloccante);
                    return false;
                }

                if (!CodDitta.Equals(ClsFramework.CodiceDitta))
                {
                    sCorpo = "Il Codice Ditta non corrisponde alla ditta corrente.";
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, sChiamante, sCorpo, Utility.ClsStrutture.enumTipoErrore.Bloccante);
                    return false;
                }

                // Only convertibility is checked; a null Progessivo converts to 0 and passes.
                try
                {
                    Convert.ToInt32(Progessivo);
                }
                catch
                {
                    sCorpo = "Il campo Progessivo deve essere un valore intero";
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, sChiamante, "Il campo Progessivo deve essere un valore intero", Utility.ClsStrutture.enumTipoErrore.Bloccante);
                    return false;
                }

                if (CodUtente != null && !CodUtente.Trim().Equals(string.Empty) && DB.Utenti.GetByPk(CodUtente) == null)
                {
                    sCorpo = "L'utente selezionato non esiste nel DB.";
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, sChiamante, sCorpo, Utility.ClsStrutture.enumTipoErrore.Bloccante);
                    return false;
                }

                if (operazione == Utility.ClsStrutture.enumOperazione.Inserimento)
                {
                    if (CodCategoria != null && DB.TestataProspettiva.GetByPk(CodCategoria) == null)
                    {
                        sCorpo = "La categoria selezionata non esiste nel DB.";
                        ClsGestioneMessaggi.GeneraErrore(senderPerGestore, sChiamante, sCorpo, Utility.ClsStrutture.enumTipoErrore.Bloccante);
                        return false;
                    }
                }

                if (operazione == Utility.ClsStrutture.enumOperazione.Inserimento)
                {
                    DB.StrutturaProspettive sp = null;
                    if (CodCampo != null)
                    {
                        // CodCampo was already rejected when null or 0 above, so this lookup
                        // always runs here and sp is non-null past the check.
                        sp = DB.StrutturaProspettive.GetByPk(CodCategoria, CodCampo);

                        if (sp == null)
                        {
                            sCorpo = "Il campo selezionato non esiste nel DB.";
                            ClsGestioneMessaggi.GeneraErrore(senderPerGestore, sChiamante, sCorpo, Utility.ClsStrutture.enumTipoErrore.Bloccante);
                            return false;
                        }
                    }

                    // On insert, the type letter comes from the field definition in the DB.
                    if (!Tipo.ValidaDefaultTipo(sp.Tipo, ValoreAttributo))
                    {
                        Tipo t1 = Tipo.GetTipoGenericByLettera(sp.Tipo);

                        sCorpo = "Valore non adeguato al tipo di campo " + " Tipo:" + t1.Descrizione;
                        ClsGestioneMessaggi.GeneraErrore(senderPerGestore, sChiamante, sCorpo, Utility.ClsStrutture.enumTipoErrore.Bloccante);
                        return false;
                    }
                }
                else if (operazione == Utility.ClsStrutture.enumOperazione.Modifica)
                {
                    // On edit, the type letter and description come from the supplied
                    // CorpoCategoria, with no DB lookup.
                    if (!Tipo.ValidaDefaultTipo(c.Tipo, ValoreAttributo))
                    {
                        Tipo t = Tipo.GetTipoGenericByLettera(c.Tipo);

                        sCorpo = "Valore non adeguato al tipo di campo. Campo: " + c.Descrizione + " Tipo:" + t.Descrizione;
                        ClsGestioneMessaggi.GeneraErrore(senderPerGestore, sChiamante, sCorpo, Utility.ClsStrutture.enumTipoErrore.Bloccante);
                        return false;
                    }
                }
                return true;
            }
            catch (Exception e)
            {
                // Unexpected exceptions are reported with the static sender, not the instance one
                // used for validation messages.
                ClsGestioneMessaggi.GeneraErrore(senderStatico, sChiamante, Convert.ToString(e), Utility.ClsStrutture.enumTipoErrore.Bloccante);
                return false;
            }
        }

        /// <summary>
        /// Loads every stored row for the category through GetByCategoria, which is not filtered by
        /// company here. Each row is mapped with GetByDB, so CodDitta becomes the current company
        /// whatever the row held. It returns an empty list when the query yields null, and null on
        /// an exception.
        /// </summary>
        public static List<ClsUtenteVisibilita> GetVisibilitaCategoria(int codCategoria)
        {
            string sMetodo = "GetUtenteVisibilita";
            string sChiamante = GetChiamante(NomeClasse, sMetodo);

            List<ClsUtenteVisibilita> ListaVisibilita = new List<ClsUtenteVisibilita>();
            DB.UtenteVisibilita_Collection c = new DB.UtenteVisibilita_Collection();

            try
            {
                //Carico la visibilità comune a tutti i cod ditta
                c = DB.UtenteVisibilita.GetByCategoria(codCategoria);

                if (c != null)
                {
                    foreach (DB.UtenteVisibilita d in c)
                    {
                        // CodCategoria is set again after mapping so that every entry carries the
                        // requested category.
                        ClsUtenteVisibilita u = GetByDB(d);
                        u.CodCategoria = codCategoria;

                        ListaVisibilita.Add(u);
                    }
                }

                return ListaVisibilita;
            }
            catch (Exception e)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, sChiamante, Convert.ToString(e), Utility.ClsStrutture.enumTipoErrore.Bloccante);
                // A null result means a failure that was already reported, which is different from
                // the empty list for "no rows".
                return null;
            }
        }

        /// <summary>
        /// Recupera la lista dei record utente visibilità
        /// </summary>
        /// <param name="codCategoria"></param>
        /// <returns></returns>
        public static List<ClsUtenteVisibilita> GetUtenteVisibilita(int codCategoria)
        {
            string sMetodo = "GetUtenteVisibilita";
            string sChiamante = GetChiamante(NomeClasse, sMetodo);

            List<ClsUtenteVisibilita> ListaVisibilita = new List<ClsUtenteVisibilita>();
            DB.UtenteVisibilita_Collection c = new DB.UtenteVisibilita_Collection();

            try
            {
                // Unlike GetVisibilitaCategoria, the query is restricted to the current company
                // code.
                c = DB.UtenteVisibilita.GetByCategoriaCodiceDitta(codCategoria, ClsFramework.CodiceDitta);

                if (c != null)
                {
                    foreach (DB.UtenteVisibilita d in c)
                    {
                        ClsUtenteVisibilita u = GetByDB(d);
                        u.CodCategoria = codCategoria;

                        ListaVisibilita.Add(u);
                    }
                }

                return ListaVisibilita;
            }
            catch (Exception e)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, sChiamante, Convert.ToString(e), Utility.ClsStrutture.enumTipoErrore.Bloccante);
                // Returns null after reporting, so callers must handle null separately from an
                // empty list.
                return null;
            }
        }
        
        /// <summary>
        /// Maps a DB record to an entry: only "S" becomes true for each flag, and any other letter
        /// or null becomes false. CodDitta is taken from the current company, not from the record.
        /// </summary>
        private static ClsUtenteVisibilita GetByDB(DB.UtenteVisibilita d)
        {
            ClsUtenteVisibilita u = new ClsUtenteVisibilita()
            {
                CodCampo = d.CodCampo,
                CodDitta = ClsFramework.CodiceDitta,
                CodUtente = d.CodUtente,
                CopiaFile = d.CopiaFile == "S" ? true : false,
                Lettura = d.Lettura == "S" ? true : false,
                Progessivo = d.Progressivo,
                Scrittura = d.Scrittura == "S" ? true : false,
                ValoreAttributo = d.ValoreAttributo,
                CodCategoria = d.CodCategoria,
                CodGruppo = d.CodGruppo,
                Operatore = d.Operatore,
                ValoreAttributo2 = d.ValoreAttributo2,
                Ordinamento = d.Ordinamento
            };
            return u;
        }
        
        /// <summary>
        /// Builds a DB record from this instance and writes false flags as "F". It needs CodCampo
        /// to be set, because reading .Value on a null int? throws InvalidOperationException.
        /// </summary>
        private DB.UtenteVisibilita GetByRecord()
        {
            DB.UtenteVisibilita d = new DB.UtenteVisibilita()
            {
                CodCampo = this.CodCampo.Value,
                CodDitta = this.codDitta,
                CodUtente = this.CodUtente,
                CopiaFile = this.CopiaFile ? "S" : "F",
                Lettura = this.Lettura ? "S" : "F",
                Progressivo = this.Progessivo,
                Scrittura = this.Scrittura ? "S" : "F",
                ValoreAttributo = this.ValoreAttributo,
                CodCategoria = this.CodCategoria,
                CodGruppo = this.CodGruppo,
                Operatore = this.Operatore,
                ValoreAttributo2 = this.ValoreAttributo2,
                Ordinamento = this.Ordinamento
            };
            return d;
        }

        /// <summary>
        /// Salvataggio nel db di un lista di utenti visibilita di una categoria
        /// </summary>
        /// <param name="CodCategoria">Cod. Categoria</param>
        /// <param name="ListaVisibilita">Lista delle visibilita da salvare</param>
        /// <returns></returns>
        public static bool SalvaUtentiVisibilitaCategoria(int CodCategoria, List<ClsUtenteVisibilita> ListaVisibilita, out string sErrore)
        {
            // Saves the list for a category as a full replacement. Every entry is validated first,
            // and the method returns before touching the DB if any fails, so an invalid list
            // leaves the stored rows intact. Otherwise it deletes all existing rows for the
            // category and then inserts each entry. Returns false with the message on an
            // exception.
            sErrore = "";
            try
            {
                bool datiValidi = true;
                foreach (ClsUtenteVisibilita t in ListaVisibilita)
                {
                    String mess = "";
                    // The category is forced onto each entry before validation so that the
                    // existence and field checks run against it.
                    t.CodCategoria = CodCategoria;
                    if (!t.ValidaDati(out mess))
                    {
                        datiValidi = false;
                        sErrore += mess;
                    }
                }
                if (!datiValidi)
                    return false;

                // The stored rows are read fresh just before deleting, and each one is deleted
                // with its own call.
                DB.UtenteVisibilita_Collection cVisibilita = DB.UtenteVisibilita.GetByCategoria(CodCategoria);

                if (cVisibilita != null)
                {
                    foreach (DB.UtenteVisibilita d in cVisibilita)
                    {
                        d.Delete();
                    }
                }

                foreach (ClsUtenteVisibilita t in ListaVisibilita)
                {
                    String mess = "";
                    t.CodCategoria = CodCategoria;
                    // Clearing CodDitta does not affect ValidaDati(out), which never checks it;
                    // the record's CodDitta is set again below.
                    t.CodDitta = "";//modifica fatta per poter salvare per tutte le ditte
                    // Validation runs again here and repeats the DB lookups; an entry that now
                    // fails is skipped but its messages are still appended.
                    if (t.ValidaDati(out mess))
                    {
                        DB.UtenteVisibilita d = GetUtenteVisibilitaDB(t);
                        d.CodCategoria = CodCategoria;
                        // The inserted row always gets the current company code, whatever CodDitta
                        // held on the entry.
                        d.CodDitta = ClsFramework.CodiceDitta;
                        d.Insert();
                    }
                    sErrore += mess;
                }
                // Returns true once the loop ends, even if entries were skipped in the second
                // pass; sErrore then holds their messages.
                return true;
            }
            catch (Exception e)
            {
                // Only the exception message is kept, and it replaces any validation text
                // collected so far.
                sErrore = "Errore nel salvataggio dei dati. Err: " + e.Message;
                return false;
            }
        }

        /// <summary>
        /// Converts each entry with GetUtenteVisibilitaDB, keeping the order. A null element is
        /// reported and added as a null record. A null list throws, because nothing here catches
        /// it.
        /// </summary>
        public static List<DB.UtenteVisibilita> GetListaUtenteVisibilita(List<ClsUtenteVisibilita> lstUtenteVisibilita)
        {
            string sMetodo = "GetListaUtenteVisibilita";
            string sChiamante = GetChiamante(NomeClasse, sMetodo);

            List<DB.UtenteVisibilita> ListaVisibilita = new List<DB.UtenteVisibilita>();
            foreach (ClsUtenteVisibilita u in lstUtenteVisibilita)
            {
                DB.UtenteVisibilita d = GetUtenteVisibilitaDB(u);
                ListaVisibilita.Add(d);
            }

            return ListaVisibilita;
        }

        #endregion

        #region ..:: Funzioni Privati ::..
        /// <summary>
        /// Copies every field of the entry into a new DB record, including CodDitta as-is, and
        /// writes false flags as "N". A null entry is reported as an informational message and null
        /// is returned.
        /// </summary>
        private static DB.UtenteVisibilita GetUtenteVisibilitaDB(ClsUtenteVisibilita u)
        {
            string sMetodo = "GetUtenteVisibilitaDB";
            string sChiamante = GetChiamante(NomeClasse, sMetodo);

            if (u == null)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, sChiamante, Utility.clsErrori.enumTipoErrore.MP475, Utility.ClsStrutture.enumTipoErrore.Informativa);
                return null;
            }

            DB.UtenteVisibilita d = new DB.UtenteVisibilita()
            {
                CodCampo = u.CodCampo,
                CodCategoria = u.CodCategoria,
                CodDitta = u.CodDitta,
                CodUtente = u.CodUtente,
                CopiaFile = u.CopiaFile ? "S" : "N",
                Lettura = u.Lettura ? "S" : "N",
                Progressivo = u.Progessivo,
                Scrittura = u.Scrittura ? "S" : "N",
                ValoreAttributo = u.ValoreAttributo,
                CodGruppo = u.CodGruppo,
                Operatore = u.Operatore,
                ValoreAttributo2 = u.ValoreAttributo2,
                Ordinamento = u.Ordinamento
            };
            return d;

        }

        #endregion
        #endregion
    }
}
