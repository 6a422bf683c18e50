/*
 * Applies the application's look and behaviour to Telerik WinForms controls: it fills operator
 * drop-downs, sizes labels and grid columns, styles ribbon and command bar elements, and loads a
 * theme package once per process. InizializzaThemiOggetti is the entry point for a form: it makes
 * sure the theme service is loaded, then walks the control tree recursively, theming matching
 * controls and hooking each matched grid's context menu. That menu handler opens only for grids
 * whose Tag holds non-empty text, which clsLayoutGriglie sets when it restores a saved layout.
 * Errors go through ClsGestioneMessaggi with the shared static sender.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using GestoreMessaggi;
using Telerik.WinControls;
using Telerik.WinControls.UI;

namespace UtilityInterfaccia
    {
    public partial class ClsUtilityTelerik
        {
        /// <summary>
        /// Set by the first call to InizializzaServizioThemi and never cleared here, so later calls
        /// skip loading the theme package.
        /// </summary>
        public static bool bThemiInizializzati = false;
        private const string NomeClasse = "ClsUtilityInterfaccia";

        /// <summary>
        /// Resets the list to a blank, preselected entry followed by the comparison operators and
        /// the range choice "da", so the list starts with no operator chosen.
        /// </summary>
        public static void CaricaComboData(RadDropDownList ddl)
            {
            ddl.Items.Clear();
            //
            RadListDataItem itm = new RadListDataItem("", "");
            itm.Selected = true;
            ddl.Items.Add(itm);
            //
            ddl.Items.Add(new RadListDataItem("=", "="));
            ddl.Items.Add(new RadListDataItem("<", "<"));
            ddl.Items.Add(new RadListDataItem("<=", "<="));
            ddl.Items.Add(new RadListDataItem(">=", ">="));
            ddl.Items.Add(new RadListDataItem(">", ">"));
            ddl.Items.Add(new RadListDataItem("<>", "<>"));
            ddl.Items.Add(new RadListDataItem("da", "da"));
            }

        /// <summary>
        /// Builds the operator list but preselects the "=" entry right after the blank one, so the
        /// list starts on equality.
        /// </summary>
        public static void CaricaComboNumerica(RadDropDownList ddl)
            {
            ddl.Items.Clear();
            //
            ddl.Items.Add(new RadListDataItem("", ""));
            //
            RadListDataItem itm = new RadListDataItem("=", "=");
            itm.Selected = true;
            ddl.Items.Add(itm);
            //
            ddl.Items.Add(new RadListDataItem("=", "="));
            ddl.Items.Add(new RadListDataItem("<", "<"));
            ddl.Items.Add(new RadListDataItem("<=", "<="));
            ddl.Items.Add(new RadListDataItem(">=", ">="));
            ddl.Items.Add(new RadListDataItem(">", ">"));
            ddl.Items.Add(new RadListDataItem("<>", "<>"));
            ddl.Items.Add(new RadListDataItem("da", "da"));
            }

        /// <summary>
        /// Estimates a label width at five units per character, capped at maxConsentito only when
        /// that is positive; e.g. a 12-character text gives 60, or 40 with maxConsentito 40, while
        /// 0 leaves it uncapped.
        /// </summary>
        public static int GetLunghezzaLabel(string descrizione, int maxConsentito)
            {
            int lunghezza = descrizione.Length * 5;
            if (maxConsentito > 0 && lunghezza > maxConsentito)
                lunghezza = maxConsentito;
            //
            return lunghezza;
            }


        /// <summary>
        /// Uses 15 units per header character, so a header "Codice" (6 characters) gets a width of
        /// 90.
        /// </summary>
        public static void ImpostaLarghezza(RadGridView gridCorrente)
            {
            ImpostaLarghezza(gridCorrente, 15);
            }

        /// <summary>
        /// A null grid is ignored, and any exception is reported as a generic error instead of
        /// propagating.
        /// </summary>
        public static void ImpostaLarghezza(RadGridView gridCorrente, int FattoreMoltiplicatico)
            {
            //
            try
                {
                if (gridCorrente != null)
                    {
                    //
                    foreach (GridViewDataColumn gCol in gridCorrente.Columns)
                        {
                        int iNumCaratteri = gCol.HeaderText.Length;
                        // The width depends only on the header text length and replaces whatever
                        // width the column had before.
                        gridCorrente.Columns[gCol.Name].Width = iNumCaratteri * FattoreMoltiplicatico;
                        }
                    }
                }
            catch (Exception ex)
                {
                ClsGestioneMessaggi.GeneraErrore(ClsUtilityTelerik.senderStatico, "", ex.ToString(), Utility.ClsStrutture.enumTipoErrore.ERRORE_GENERICO);
                }
            //
            }

        //
        public static bool ValidaCampoCorrente(RadGridView grd, string strNomeCampoGriglia, out string corrente)
            {
            bool bValido = false;
            corrente = string.Empty;
            try
                {
                if (grd.CurrentRow.Cells[strNomeCampoGriglia] != null &&
                    grd.CurrentRow.Cells[strNomeCampoGriglia].Value != null &&
                    grd.CurrentRow.Cells[strNomeCampoGriglia].Value.ToString() != string.Empty)
                    {
                    corrente = grd.CurrentRow.Cells[strNomeCampoGriglia].Value.ToString();
                    bValido = true;
                    }
                else
                    ClsGestioneMessaggi.GeneraErrore(ClsUtilityTelerik.senderStatico, "", "Selezionare un record nella griglia.", Utility.ClsStrutture.enumTipoErrore.WARNING);
                //
                }
            catch (Exception ex)
                {
                ClsGestioneMessaggi.GeneraErrore(ClsUtilityTelerik.senderStatico, "", ex.ToString(), Utility.ClsStrutture.enumTipoErrore.ERRORE_GENERICO);
                }
            return bValido;
            }
        //
        public static void ImpostaCommandBarDefault(CommandBarStripElement commandBar)
            {
            commandBar.OverflowButton.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
            commandBar.EnableDragging = false;
            commandBar.EnableFloating = false;
            }

        /// <summary>
        /// Gives a ribbon button the fixed 8-point font, black text and a transparent fill so the
        /// group background shows through.
        /// </summary>
        public static void ImpostaPulsanteRibbonBar(RadButtonElement btn)
            {
            btn.Font = new Font("Soho Gothic Pro Medium", 8, GraphicsUnit.Point);
            btn.ForeColor = Color.Black;
            btn.ButtonFillElement.BackColor = Color.Transparent;
            }

        public static void ImpostaRadRibbonBarGroup(RadRibbonBarGroup rbnBarGroup)
            {
            // All four gradient stops get the same gray, giving a flat background.
            rbnBarGroup.GroupFill.BackColor = Color.Gray;
            rbnBarGroup.GroupFill.BackColor2 = Color.Gray;
            rbnBarGroup.GroupFill.BackColor3 = Color.Gray;
            rbnBarGroup.GroupFill.BackColor4 = Color.Gray;
            rbnBarGroup.Font = new Font("Soho Gothic Pro Medium", 9, GraphicsUnit.Point);
            rbnBarGroup.ForeColor = Color.Black;

            rbnBarGroup.GroupFill.Font = new Font("Soho Gothic Pro Medium", 9, GraphicsUnit.Point);
            rbnBarGroup.GroupFill.ForeColor = Color.Black;
            }

        public static void ImpostaRadTabRibbon(RibbonTab rbnTab)
            {
            rbnTab.Font = new Font("Soho Gothic Pro Medium", 9, GraphicsUnit.Point);
            rbnTab.ForeColor = Color.Black;
            }

        public static void ImpostaRadMenu(RadRibbonBar rbn)
            {
            rbn.Font = new Font("Soho Gothic Pro Medium", 9, GraphicsUnit.Point);
            rbn.ForeColor = Color.Black;
            }

        /// <summary>
        /// The flag is set before loading starts, so even a call whose loading throws marks the
        /// service as initialized.
        /// </summary>
        public static void InizializzaServizioThemi()
            {
            if (!bThemiInizializzati)
                {
                bThemiInizializzati = true;
                //
                ThemeResolutionService.GetTheme("ThemeBF.tssp");
                 ThemeResolutionService.LoadPackageResource("UtilityInterfaccia.ThemeBF.tssp");

             ThemeResolutionService.ApplicationThemeName = "ThemeBF";
                }
            }

        /// <summary>
        /// Themes a control only if its exact runtime type name is listed, so types derived from
        /// these controls are not matched, then recurses depth-first into its children.
        /// </summary>
        private static void InizializzaOggettoThema(Control ctl)
            {

            if (ctl.GetType().Name == "RadGridView" ||
                ctl.GetType().Name == "RadButton" ||
                ctl.GetType().Name == "RabLabel" ||
                ctl.GetType().Name == "RadSplitContainer" ||
                ctl.GetType().Name == "RadPanel" ||
                ctl.GetType().Name == "RadTextBox" ||
                ctl.GetType().Name == "RadButton" ||
                ctl.GetType().Name == "RadCommandBar" ||
                ctl.GetType().Name == "RadPanel" ||
                ctl.GetType().Name == "RadDateTimePicker"
                )
                {
                // A failed cast or theme assignment is swallowed so the grid and date picker setup
                // below and the recursion still run.
                try
                    {
                    ((RadControl)ctl).ThemeName = "ThemeBF";
                    //
                    // Telerik presenta un problema gestendo label personalizzate.
                    // Dopo aver caricato correttamente il proprio tema cambio il colore di sfondo
                    // delle label in trasparente
                    //
                    if (ctl.GetType().Name == "RabLabel")
                        {
                        ctl.BackColor = Color.Transparent;
                        }
                    }
                catch { }
                //
                if (ctl.GetType().Name == "RadGridView")
                    {
                    RadGridView grd = (RadGridView)ctl;

                    // Only grids with a Name in this list keep filtering enabled; every other
                    // matched grid has filtering turned off.
                    if (grd.Name != "grdLottiGestione" && 
                        grd.Name != "grdRisultatiRicercaEstesa" && 
                        grd.Name != "grdElncoCategorie" &&
                        grd.Name != "GrdPC" &&
                        grd.Name != "GrdModuli" &&
                        grd.Name != "grdSelezionaCampo" && 
                        grd.Name!="grdConsolle" && 
                        grd.Name != "grdConsolle_Notifiche" && 
                        grd.Name != "grdCtlFiltro" &&
                        grd.Name != "grdRiepilogoLogExport" &&
                        grd.Name != "grdLottiRielaborazione")
                        {
                        grd.EnableFiltering = false;
                        }
                    // Each call adds the menu handler again, so theming the same grid twice makes
                    // it run twice per menu opening.
                    grd.AllowDeleteRow = false;
                    grd.ContextMenuOpening += new ContextMenuOpeningEventHandler(grd_ContextMenuOpening);
                    }
                //
                //
                if (ctl.GetType().Name == "RadDateTimePicker")
                    {
                    RadDateTimePicker dtPicker = (RadDateTimePicker)ctl;
                    dtPicker.Format = DateTimePickerFormat.Short;
                    dtPicker.Format = DateTimePickerFormat.Custom;
                    // Dates then show as two-digit day, two-digit month and four-digit year
                    // separated by slashes.
                    dtPicker.CustomFormat = "dd/MM/yyyy";
                    dtPicker.CausesValidation = true;
                    }
                }
            //
            if (ctl.Controls.Count > 0)
                {
                for (int j = 0; j < ctl.Controls.Count; j++)
                    {
                    InizializzaOggettoThema(ctl.Controls[j]);
                    }
                }
            }

        //
        private static void TextBoxElement_ValueChanging(object sender, CancelEventArgs e)
            {
            ValueChangingEventArgs arg = e as ValueChangingEventArgs;
            if ((object)arg != null)
                {
                arg.Cancel = true;
                }
            }

        /// <summary>
        /// Passed as the sender of every message this class reports; it stays null until something
        /// assigns it.
        /// </summary>
        public static object senderStatico;
        /// <summary>
        /// Grids whose Tag is null or empty get no context menu at all; others lose some editing
        /// entries and gain a reset entry.
        /// </summary>
        private static void grd_ContextMenuOpening(object sender, ContextMenuOpeningEventArgs e)
            {
            try
                {
                // A sender that isn't a RadGridView throws here and lands in the outer catch,
                // which cancels the menu.
                RadGridView gridCtl = (RadGridView)sender;
                //
                //
                if (gridCtl != null && gridCtl.Tag != null)
                    {
                    //
                    if (string.IsNullOrEmpty(gridCtl.Tag.ToString()))
                        {
                        e.Cancel = true;
                        return;
                        }

                    // Walks the items from the end so a removal doesn't shift indexes still to be
                    // visited; entries are matched on trimmed, lowercased text.
                    for (int j = e.ContextMenu.Items.Count - 1; j >= 0; j--)
                        {
                        if (e.ContextMenu.Items[j].Text.Trim().ToLower() == "paste".Trim().ToLower())
                            {
                            e.ContextMenu.Items.Remove(e.ContextMenu.Items[j]);
                            }
                        //
                        else if (e.ContextMenu.Items[j].Text.Trim().ToLower() == "clear value".Trim().ToLower())
                            {
                            e.ContextMenu.Items.Remove(e.ContextMenu.Items[j]);
                            }
                        //
                        else if (e.ContextMenu.Items[j].Text.Trim().ToLower() == "edit".Trim().ToLower())
                            {
                            e.ContextMenu.Items.Remove(e.ContextMenu.Items[j]);
                            }

                        }

                    //
                    RadMenuItem ResetGriglia = new RadMenuItem();
                    ResetGriglia.Text = "Reset della griglia";
                    ResetGriglia.Click += new EventHandler(ResetGriglia_Click);
                    // The item's Tag holds the grid so its click handler receives the grid it
                    // belongs to.
                    ResetGriglia.Tag = sender;
                    
                    // Adds the item only when no entry already has the same text, so a menu that
                    // keeps its items between openings doesn't get a second reset entry.
                    if (e.ContextMenu.Items.All(x => x.Text!=ResetGriglia.Text))
                        {
                        e.ContextMenu.Items.Add(ResetGriglia);
                        }
                    //
                    try
                        {
                        // Column Chooser and Hide Column are hidden rather than removed, matched
                        // by accessible name; any exception here ends this pass quietly and leaves
                        // the menu open.
                        foreach (Telerik.WinControls.RadItem item in e.ContextMenu.Items)
                            {
                            if (item.AccessibleName.ToLower().Trim() == "Column Chooser".ToLower().Trim())
                                {
                                item.Visibility = ElementVisibility.Hidden;
                                }
                            if (item.AccessibleName.ToLower().Trim() == "Hide Column".ToLower().Trim())
                                {
                                item.Visibility = ElementVisibility.Hidden;
                                }
                            }
                        }
                    catch { }
                    }
                else
                    {
                    e.Cancel = true;
                    }
                }
            catch (Exception ex1)
                {
                e.Cancel = true;
                }
            }

        public static void InizializzaThemiOggetti(Form FormPadre)
            {
            // The theme service is loaded first so the theme exists when the controls name it.
            InizializzaServizioThemi();
            //
            foreach (Control ctl in FormPadre.Controls)
                {
                InizializzaOggettoThema(ctl);
                }
            }
        }
    }
