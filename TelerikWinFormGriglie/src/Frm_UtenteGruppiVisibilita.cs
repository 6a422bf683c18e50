/*
 * Edits, in a grid, the user and group visibility rows of one document category. Carica loads the
 * rows for the category code given to the constructor into a BindingList bound to the grid, and
 * Salva sends that whole list back for the same category. The grid edits this shared list
 * directly, so Salva needs Carica to have filled it first.
 */
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using GestoreFramework;
using GestoreMessaggi;
using Utility;

namespace TelerikWinFormGriglie
{
    /// <summary>
    /// Visibilità dei documenti di una categoria per utente e gruppo (lettura, scrittura, copia file, filtro sul valore di un campo)
    /// </summary>
    public class Frm_UtenteGruppiVisibilita : FrmGrigliaModifica
    {
        private readonly int codiceCategoria;
        private BindingList<ClsUtenteVisibilita> visibilita;

        public Frm_UtenteGruppiVisibilita(int codiceCategoria)
        {
            this.codiceCategoria = codiceCategoria;
            Name = "Frm_UtenteGruppiVisibilita";
            Text = "Visibilità utenti e gruppi";
        }

        protected override void Carica()
        {
            // A null result becomes an empty list, so the grid still binds and Salva has a list to
            // send.
            visibilita = new BindingList<ClsUtenteVisibilita>(ClsUtenteVisibilita.GetUtenteVisibilita(codiceCategoria) ?? new List<ClsUtenteVisibilita>());
            grd.DataSource = visibilita;
        }

        protected override bool Salva()
        {
            string errore;
            if (ClsUtenteVisibilita.SalvaUtentiVisibilitaCategoria(codiceCategoria, visibilita.ToList(), out errore))
                return true;
            ClsGestioneMessaggi.GeneraErrore(this, GetChiamante(Name, "Salva"), errore, ClsStrutture.enumTipoErrore.Errore);
            return false;
        }
    }
}
