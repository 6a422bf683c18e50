using System.Collections.Generic;
using System.Linq;
using GestoreFramework;

namespace TelerikWinFormGriglie
{
    /// <summary>
    /// Scelta delle categorie su cui cercare: l'elenco dei codici scelti, separati da ";"
    /// </summary>
    public class frmRicercaEsteseCategorie : FrmGrigliaModifica
    {
        /// <summary>Codici delle categorie scelte ("1;5;"): resta quello ricevuto se la scelta è annullata</summary>
        public string sElencoCategorie;
        private readonly string elencoDisponibili;
        private List<CategoriaScelta> categorie;

        private class CategoriaScelta
        {
            public bool Scelta { get; set; }
            public int? Codice { get; set; }
            public string Descrizione { get; set; }
        }

        public frmRicercaEsteseCategorie(string elencoCategorie) : this(elencoCategorie, null)
        {
        }

        /// <param name="elencoDisponibili">codici delle categorie tra cui scegliere; null per tutte</param>
        protected frmRicercaEsteseCategorie(string elencoCategorie, string elencoDisponibili)
        {
            sElencoCategorie = elencoCategorie ?? string.Empty;
            this.elencoDisponibili = elencoDisponibili;
            grd.MasterTemplate.AllowAddNewRow = false;
            Name = "frmRicercaEsteseCategorie";
            Text = "Categorie";
        }

        protected override void Carica()
        {
            string[] scelte = sElencoCategorie.Split(';');
            string[] disponibili = elencoDisponibili == null ? null : elencoDisponibili.Split(';');
            categorie = ClsCategoria.GetTestateOrderBy("Descrizione")
                .Where(t => disponibili == null || disponibili.Contains(t.Codice.ToString()))
                .Select(t => new CategoriaScelta { Scelta = scelte.Contains(t.Codice.ToString()), Codice = t.Codice, Descrizione = t.Descrizione })
                .ToList();
            grd.DataSource = categorie;
        }

        protected override bool Salva()
        {
            sElencoCategorie = string.Concat(categorie.Where(c => c.Scelta).Select(c => c.Codice + ";"));
            return true;
        }
    }

    /// <summary>
    /// Scelta delle categorie da esportare tra quelle dei documenti
    /// </summary>
    public class frmFiltroCategorieExport : frmRicercaEsteseCategorie
    {
        public frmFiltroCategorieExport(string elencoCategorie, string elencoDisponibili) : base(elencoCategorie, elencoDisponibili)
        {
            Name = "frmFiltroCategorieExport";
        }
    }
}
