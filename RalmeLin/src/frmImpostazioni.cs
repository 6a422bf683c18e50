/*
 * Lists base tables in a grid with a checkbox on each row and runs a bulk load on the ones the
 * user ticks. On load the form fetches the visible tables sorted by description into tb_coll and
 * binds them to the grid. It also restores the window size saved for the current login, and saves
 * it again on close. The select-all, deselect-all and save commands all work on that same tb_coll.
 * Ticks made in the grid land on those same objects because the grid is bound to them.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;

using Utility;
using UtilityInterfaccia;
using GestoreFramework;
using GestoreMessaggi;

namespace RalmeLin
{
    public partial class frmImpostazioni : UtilityInterfaccia.TelerikBase
    {
        #region dichiarazioni
        private const string NomeClasse = "frmImpostazioni";
        #endregion
        public ClsRecent rec = new ClsRecent();
        /// <summary>
        /// Replaced by the loaded collection in frmImpostazioni_Load; until then it is an empty
        /// collection, so the menu commands find nothing.
        /// </summary>
        TestaTabellaBase_Collection tb_coll = new TestaTabellaBase_Collection();

        #region Costruttori
        public frmImpostazioni()
        {
            InitializeComponent();
        }
        #endregion

        #region Gestione_FormLoad_FormClose
        private void frmImpostazioni_Load(object sender, EventArgs e)
        {
            NomeMetodo = "frmImpostazioni_Load";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                tb_coll = ClsTabellaBase.GetTestateTabellaBaseVisibilityOrderBy(true, "Descrizione");
                
                testaTabellaBaseCollectionBindingSource.DataSource = tb_coll;
                int iWidth = 0, iHeigth = 0;
                // When no size is stored for this login and key, GetRecent returns false and the
                // designer size of 428 by 310 client pixels is kept.
                if (rec.GetRecent(ClsFramework.Login, "FORM_AGG_MASSIVO_TABELLE_BASE_IMPOSTAZIONI", out iWidth, out iHeigth))
                {
                    this.Width = iWidth;
                    this.Height = iHeigth;

                    this.CenterToScreen();
                }

            }
            catch (Exception err)
            {
                ClsGestioneMessaggi.GeneraErrore(this, chiamante, err.ToString(), ClsStrutture.enumTipoErrore.Interno);
            }
        }
        private void FrmWF_Consolle_FormClosed(object sender, FormClosedEventArgs e)
        {
            NomeMetodo = "frm_FE_Consolle_EditNote_FormClosed";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Uses the same key as the load, so the next opening by this login reopens at this
                // size.
                rec.SetRecent(ClsFramework.Login, "FORM_AGG_MASSIVO_TABELLE_BASE_IMPOSTAZIONI", this.Width, this.Height);
            }
            catch (Exception err)
            {
                ClsGestioneMessaggi.GeneraErrore(this, chiamante, err.ToString(), ClsStrutture.enumTipoErrore.Business);
            }
        }
        #endregion
        private void btnSalva_Click(object sender, EventArgs e)
        {

            // Takes focus away from the grid before the collection is read, so that a checkbox
            // edit still open in the grid can end first.
            this.radMenu.Focus();             
            
            List<int> ls_TestBase = new List<int>();

            // Example: with three rows and only codes 4 and 9 ticked, the list becomes [4, 9].
            foreach (TestaTabellaBase el in tb_coll)
            {
                if (el.Selected)
                {
                    ls_TestBase.Add(el.Codice.Value);
                }
            }
            if (ls_TestBase.Count == 0)
            {
                ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.Num605, ClsStrutture.enumTipoErrore.Business);
                return;
            }

            // Nothing is processed unless the user answers yes to the confirmation.
            if (clsMessaggioCustom.showOptionSiNo(clsErrori.enumTipoErrore.Num158) != ClsGestioneMessaggi.DialogResultBF.SI)
            {
                return;
            }
            //Sostituisce il cursore di default
            
            Application.UseWaitCursor = true;

            string sLogErrore = "";
            // On failure sLogErrore carries the log text, which is passed into the Num607 message.
            bool bRes = ClsAlimentaTabelleBaseMassiva.AlimentaMassiva(ls_TestBase, out sLogErrore);
            //Ripristina il cursore di default
            Application.UseWaitCursor = false;
            if (!bRes)
            {
                ClsGestioneMessaggi.GeneraErrore(null, "", clsErrori.enumTipoErrore.Num607, ClsStrutture.enumTipoErrore.Interno, new string[] { sLogErrore });
                return;
            }
            ClsGestioneMessaggi.GeneraErrore(null, "", clsErrori.enumTipoErrore.Num606, ClsStrutture.enumTipoErrore.CorrettezzaApplicativa);
        }

        private void btnSeleziona_Click(object sender, EventArgs e)
        {
            Seleziona(true);
        }

        private void btnDeseleziona_Click(object sender, EventArgs e)
        {
            Seleziona(false);
        }

        private void btnEsci_Click(object sender, EventArgs e)
        {
            Application.Exit();
        }

        private void Seleziona(bool bSeleziona)
        {
            foreach (TestaTabellaBase el in tb_coll)
            {
                el.Selected = bSeleziona;
            }
            // The items are changed directly rather than through the grid, so the grid is told to
            // reread every value; false means the columns stay the same.
            testaTabellaBaseCollectionBindingSource.ResetBindings(false);
        }

        

    }
}
