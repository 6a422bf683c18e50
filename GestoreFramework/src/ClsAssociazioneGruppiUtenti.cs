/*
 * Reads and rewrites the rows of DB.Gruppi_AssociazioneUtenti that pair a group code with a user
 * login. The Set methods rebuild every row for one group or one user in a single transaction: they
 * delete the old rows, then insert the entries marked IsAssociato. The Get methods build
 * checklists that put the existing pairs first, marked true, followed by every other user or
 * group, marked false. The static methods report failures to GeneraErrore through the shared
 * senderStatico, while the instance deletion uses senderPerGestore.
 */
using System;
using System.Collections.Generic;

namespace GestoreFramework
{
    public class ClsAssociazioneGruppiUtenti : Cls_Base
    {
        private const string NomeClasse = "ClsAssociazioneGruppiUtenti";

        /// <summary>
        /// Static, so one value is shared by all instances and callers; the static methods have no
        /// instance sender, so they pass this one to GeneraErrore.
        /// </summary>
        public static object senderStatico;

        private string _codGruppo;
        private string _utente;
        private bool _isAssociato;
        /// <summary>
        /// Starts as an empty string rather than null; only GetAssociazioneGruppi fills it, from
        /// the user's notes.
        /// </summary>
        private string _noteUtente = "";

        #region Costruttori

        public ClsAssociazioneGruppiUtenti() { }

        public ClsAssociazioneGruppiUtenti(object sender) : base(sender) { }

        #endregion

        #region Proprietà

        public string CodGruppo
        {
            get { return _codGruppo; }
            set { _codGruppo = value; }
        }

        public string Utente
        {
            get { return _utente; }
            set { _utente = value; }
        }

        public bool IsAssociato
        {
            get { return _isAssociato; }
            set { _isAssociato = value; }
        }

        public string NoteUtente
        {
            get { return _noteUtente; }
            set { _noteUtente = value; }
        }

        #endregion

        #region Metodi Pubblici

        /// <summary>
        /// Replaces the full user set of one group: the old rows are deleted and only the items
        /// marked IsAssociato are inserted. The group code comes from the parameter and the user
        /// from each item, so an item's own CodGruppo is ignored. Example: group G holds A and B,
        /// and lst has A=true, B=false, C=true; the method queues deletes for A and B, then inserts
        /// for A and C. It returns false when any step throws.
        /// </summary>
        public static bool SetAssociazioneGruppi(List<ClsAssociazioneGruppiUtenti> lst, string codGruppo)
        {
            bool retVal = true;
            string metodo = "SetAssociazioneGruppi";
            string nomeFunzione = GetChiamante(NomeClasse, metodo);
            try
            {
                // Loads the whole association table and filters it in memory, so the cost grows
                // with every association, not just this group's.
                DB.Gruppi_AssociazioneUtenti_Collection gruppiUtenti = DB.Gruppi_AssociazioneUtenti.GetAllCollection();

                TnetSqlCommandCollection cmd = new TnetSqlCommandCollection();
                // With a null collection no deletes are queued, but the inserts below still run.
                if (gruppiUtenti != null)
                {
                    foreach (DB.Gruppi_AssociazioneUtenti g in gruppiUtenti)
                    {
                        if (g.CodGruppo == codGruppo)
                        {
                            // Deletes are queued ahead of the inserts, so a pair that is kept is
                            // removed before it is re-inserted rather than colliding with the row
                            // that already exists.
                            cmd.AddCommand(g.GetDeleteCommand());
                        }
                    }
                }

                foreach (ClsAssociazioneGruppiUtenti assGU in lst)
                {
                    if (assGU.IsAssociato)
                    {
                        DB.Gruppi_AssociazioneUtenti gu = new DB.Gruppi_AssociazioneUtenti();
                        gu.CodGruppo = codGruppo;
                        gu.Utente = assGU.Utente;
                        cmd.AddCommand(gu.GetInsertCommand());
                    }
                }
                // Deletes and inserts commit or fail together; an empty list, or one with nothing
                // checked, leaves the group with no users.
                TnetSql.ExecuteTransaction(cmd);
            }
            catch (Exception ex)
            {
                retVal = false;
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, nomeFunzione, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.BloccanteUscita);
            }
            return retVal;
        }

        /// <summary>
        /// Mirror of SetAssociazioneGruppi keyed on one user: each item's CodGruppo is inserted
        /// with the utente parameter, and the items' Utente values are ignored.
        /// </summary>
        public static bool SetAssociazioneUtenti(List<ClsAssociazioneGruppiUtenti> lst, string utente)
        {
            string metodo = "SetAssociazioneUtenti";
            string nomeFunzione = GetChiamante(NomeClasse, metodo);
            bool retVal = true;
            try
            {
                DB.Gruppi_AssociazioneUtenti_Collection gruppiUtenti = DB.Gruppi_AssociazioneUtenti.GetAllCollection();

                TnetSqlCommandCollection cmd = new TnetSqlCommandCollection();
                if (gruppiUtenti != null)
                {
                    foreach (DB.Gruppi_AssociazioneUtenti g in gruppiUtenti)
                    {
                        if (g.Utente == utente)
                        {
                            cmd.AddCommand(g.GetDeleteCommand());
                        }
                    }
                }

                foreach (ClsAssociazioneGruppiUtenti assGU in lst)
                {
                    if (assGU.IsAssociato)
                    {
                        DB.Gruppi_AssociazioneUtenti gu = new DB.Gruppi_AssociazioneUtenti();
                        gu.CodGruppo = assGU.CodGruppo;
                        gu.Utente = utente;
                        cmd.AddCommand(gu.GetInsertCommand());
                    }
                }
                TnetSql.ExecuteTransaction(cmd);
            }
            catch (Exception ex)
            {
                retVal = false;
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, nomeFunzione, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.BloccanteUscita);
            }
            return retVal;
        }

        /// <summary>
        /// Builds a checklist for one group. First it adds the group's existing rows marked true,
        /// with each user's notes; then it adds every user whose login is not yet in the list,
        /// marked false. Example: users A, B, C with group G holding A gives [A true, B false, C
        /// false]. On an exception it returns false and lst is null.
        /// </summary>
        public static bool GetAssociazioneGruppi(string codGruppo, out List<ClsAssociazioneGruppiUtenti> lst)
        {
            string metodo = "GetAssociazioneGruppi";
            string nomeMetodo = GetChiamante(NomeClasse, metodo);
            bool retVal = false;
            List<ClsAssociazioneGruppiUtenti> lstTemp = new List<ClsAssociazioneGruppiUtenti>();
            try
            {
                DB.Gruppi_AssociazioneUtenti_Collection gruppiUtenti = DB.Gruppi_AssociazioneUtenti.GetAllCollection();

                if (gruppiUtenti != null)
                {
                    // A single ClsUtenti is reused. GetUtente writes its output back into u, so
                    // after the loop u is the last object it returned, and that is the one
                    // disposed.
                    ClsUtenti u = new ClsUtenti();
                    foreach (DB.Gruppi_AssociazioneUtenti g in gruppiUtenti)
                    {
                        ClsAssociazioneGruppiUtenti assGU = new ClsAssociazioneGruppiUtenti();
                        if(codGruppo == g.CodGruppo)
                        {
                            u.GetUtente(g.Utente, out u);
                            assGU.IsAssociato = true;
                            assGU.Utente = g.Utente;
                            assGU.CodGruppo = g.CodGruppo;
                            assGU.NoteUtente = u.Note;
                            lstTemp.Add(assGU);
                        }
                    }
                    u.Dispose(true);
                    u = null;
                }

                // Runs even when the association collection is null, in which case every user is
                // listed as not associated.
                DB.Utenti_Collection utenti = DB.Utenti.GetAllCollection();
                if (utenti != null && utenti.Count > 0)
                {                   
                    foreach (DB.Utenti u in utenti)
                    {
                        // Matches on Login against Utente with a linear Find, so the work grows
                        // with users times listed entries.
                        if (lstTemp.Find(delegate(ClsAssociazioneGruppiUtenti c) { return c.Utente == u.Login; }) == null)
                        {
                            ClsAssociazioneGruppiUtenti assGU = new ClsAssociazioneGruppiUtenti();
                            assGU.IsAssociato = false;
                            assGU.Utente = u.Login;
                            assGU.CodGruppo = codGruppo;
                            assGU.NoteUtente = u.note;
                            lstTemp.Add(assGU);
                        }
                    }
                }
                retVal = true;
            }
            catch (Exception ex)
            {
                retVal = false;
                lstTemp = null;
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, nomeMetodo, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.BloccanteUscita);
            }
            lst = lstTemp;
            return retVal;
        }

        /// <summary>
        /// Builds the per-user checklist: the user's groups marked true, then every other
        /// registered group marked false. NoteUtente is left at its empty default. If the
        /// association collection is null, the group list is skipped too and the method returns
        /// true with an empty list.
        /// </summary>
        public static bool GetAssociazioneUtenti(string utente, out List<ClsAssociazioneGruppiUtenti> lst)
        {
            string metodo = "GetAssociazioneUtenti";
            string nomeMetodo = GetChiamante(NomeClasse, metodo);
            bool retVal = false;
            List<ClsAssociazioneGruppiUtenti> lstTemp = new List<ClsAssociazioneGruppiUtenti>();
            try
            {
                DB.Gruppi_AssociazioneUtenti_Collection gruppiUtenti = DB.Gruppi_AssociazioneUtenti.GetAllCollection();

                if (gruppiUtenti != null)
                {
                    foreach (DB.Gruppi_AssociazioneUtenti g in gruppiUtenti)
                    {
                        if (g.Utente == utente)
                        {
                            ClsAssociazioneGruppiUtenti assGU = new ClsAssociazioneGruppiUtenti();
                            assGU.Utente = g.Utente;
                            assGU.CodGruppo = g.CodGruppo;
                            assGU.IsAssociato = true;
                            lstTemp.Add(assGU);
                        }
                    }

                    DB.Gruppi_Anagrafe_Collection gruppi = DB.Gruppi_Anagrafe.GetAllCollection();

                    foreach (DB.Gruppi_Anagrafe gruppo in gruppi)
                    {
                        // Adds a group only when no entry already has its code, so a group the
                        // user belongs to never appears twice.
                        if (lstTemp.Find(delegate(ClsAssociazioneGruppiUtenti c) { return c.CodGruppo == gruppo.CodGruppo; }) == null)
                        {
                            ClsAssociazioneGruppiUtenti assGU = new ClsAssociazioneGruppiUtenti();
                            assGU.Utente = utente;
                            assGU.CodGruppo = gruppo.CodGruppo;
                            assGU.IsAssociato = false;
                            lstTemp.Add(assGU);
                        }
                    }
                }
                retVal = true;
            }
            catch (Exception ex)
            {
                retVal = false;
                lstTemp = null;
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, nomeMetodo, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.BloccanteUscita);
            }
            lst = lstTemp;
            return retVal;
        }

        /// <summary>
        /// Returns every pair whose group differs from codGruppo, including the same user under
        /// several groups. IsAssociato keeps its default of false and NoteUtente stays empty. On an
        /// exception it returns false with a null list.
        /// </summary>
        public static bool GetAssociazioneGruppiTranneCorrente(string codGruppo, out List<ClsAssociazioneGruppiUtenti> lst)
        {
            string metodo = "GetAssociazioneGruppiTranneCorrente";
            string nomeMetodo = GetChiamante(NomeClasse, metodo);
            bool retVal = false;
            List<ClsAssociazioneGruppiUtenti> lstTemp = new List<ClsAssociazioneGruppiUtenti>();
            try
            {
                DB.Gruppi_AssociazioneUtenti_Collection gruppiUtenti = DB.Gruppi_AssociazioneUtenti.GetAllCollection();

                if (gruppiUtenti != null)
                {
                    foreach (DB.Gruppi_AssociazioneUtenti g in gruppiUtenti)
                    {
                        if (g.CodGruppo != codGruppo)
                        {
                            ClsAssociazioneGruppiUtenti assGU = new ClsAssociazioneGruppiUtenti();
                            assGU.Utente = g.Utente;
                            assGU.CodGruppo = g.CodGruppo;
                            lstTemp.Add(assGU);
                        }
                    }
                }
                retVal = true;
            }
            catch (Exception ex)
            {
                retVal = false;
                lstTemp = null;
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, nomeMetodo, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.BloccanteUscita);
            }
            lst = lstTemp;
            return retVal;
        }

        /// <summary>
        /// Ignores the instance's own fields and returns true if any item's Utente equals utente. A
        /// null or empty list gives false, and the loop does not stop at the first match.
        /// </summary>
        public bool IsAssociazioneGruppoUtenteEsistente(string utente, List<ClsAssociazioneGruppiUtenti> lst)
        {
            bool retVal = false;

            if (lst != null && lst.Count > 0)
            {
                foreach (ClsAssociazioneGruppiUtenti a in lst)
                {
                    if(a.Utente.Equals(utente))
                    {
                        retVal = true;
                    }
                }
            }
            return retVal;
        }

        /// <summary>
        /// Returns false at once unless this instance's _codGruppo resolves through
        /// ClsGruppi.GetByPk. Each item then overwrites the result, true if its group resolves and
        /// false if not, so the last item decides. Example: [X exists, Y missing] gives false,
        /// while [Y, X] gives true. An empty list gives false.
        /// </summary>
        public bool IsAssociazioneGruppoEsistente(List<ClsAssociazioneGruppiUtenti> lst)
        {
            bool retVal = false;
          
            if (ClsGruppi.GetByPk(this._codGruppo) != null)
            {
                foreach (ClsAssociazioneGruppiUtenti a in lst)
                {
                    ClsGruppi gr = ClsGruppi.GetByPk(a.CodGruppo);

                    if (gr != null)
                    {
                        if (a.CodGruppo.Equals(gr.CodGruppo))
                        {
                            retVal = true;
                        }
                    }
                    else
                    {
                        retVal = false;
                    }
                }
            }
            return retVal;
        }

        /// <summary>
        /// Deletes the single row found by the group and user key; any exception from the lookup or
        /// the delete is caught, reported, and returned as false.
        /// </summary>
        public bool EliminaAssociazioneGruppo(string codicegruppo, string utente)
        {         
            string metodo = "EliminaAssociazioneGruppo";
            string nomeFunzione = GetChiamante(NomeClasse, metodo);
            bool retVal = true;
            try
            {
                DB.Gruppi_AssociazioneUtenti.GetByPk(codicegruppo, utente).Delete();
            }
            catch (Exception ex)
            {
                retVal = false;
                // Unlike the static methods, which pass senderStatico, this one reports through
                // senderPerGestore.
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeFunzione, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.BloccanteUscita);
            }
            return retVal;
        }

        #endregion
        
    }
}
