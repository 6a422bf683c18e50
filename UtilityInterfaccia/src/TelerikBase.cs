using System;
using System.Windows.Forms;
using Telerik.WinControls.UI;

namespace UtilityInterfaccia
    {
    /// <summary>
    /// Form base delle maschere: nome del chiamante per il gestore messaggi e layout personalizzato delle griglie
    /// </summary>
    public class TelerikBase : RadForm
        {
        public string NomeMetodo = String.Empty;

        public static string GetChiamante(string NomeClasse, string NomeMetodo)
            {
            return NomeClasse + "." + NomeMetodo;
            }

        /// <summary>
        /// Salva il layout della griglia con la chiave KeyOggetto (clsLayoutGriglie)
        /// </summary>
        public void SaveLayoutPersonalizzatoGriglia(RadGridView grd, string NomeForm, string KeyOggetto)
            {
            clsLayoutGriglie.SaveLayoutPersonalizzato(grd, NomeForm, KeyOggetto);
            }

        /// <summary>
        /// Carica il layout della griglia salvato con la chiave KeyOggetto e ne restituisce l'identificativo
        /// </summary>
        public void LoadLayoutPersonalizzato(RadGridView grd, string NomeForm, string KeyOggetto, ref string keyIdentifificativoLayout)
            {
            clsLayoutGriglie.LoadLayoutPersonalizzato(grd, NomeForm, KeyOggetto, out keyIdentifificativoLayout);
            }

        /// <summary>
        /// Larghezza delle colonne: dall'intestazione (bReset) o adattata al contenuto
        /// </summary>
        public void ImpostaLarghezzaColonne(RadGridView grd, bool bReset = true)
            {
            if (bReset)
                ClsUtilityTelerik.ImpostaLarghezza(grd);
            else
                grd.BestFitColumns();
            }
        }
    }
