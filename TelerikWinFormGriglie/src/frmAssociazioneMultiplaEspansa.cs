/*
 * Shows, for one document, a viewer control for each base table that can be linked to the
 * document's category, then writes the users' link changes to the database. Init snapshots the
 * document's current links, builds the viewers and wires their OpenFilter event, so that opening
 * one viewer's filter can close the others. Load either closes the form, when Init found no
 * tables, or restores the size saved for the login. Elabora merges every viewer's links into
 * docCorrente.AssociazioneMultifile and checks each viewer's predefined values, asking before
 * saving if any are missing. It then deletes or inserts each link and reports the result. Esci
 * puts back the snapshot or clears the list, depending on whether the document already has an id.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using System.Net.Mail;
using GestoreMessaggi;
using Utility;
using UtilityInterfaccia;
using GestoreFramework;
using System.Net.Security;

#region Seraph Control Chart
using System.Drawing.Drawing2D;
#endregion

using Microsoft.Office.Interop;

using Microsoft.Win32;
using System.Security.Cryptography;
using GestoreFiles;


namespace TelerikWinFormGriglie
{
    #region frmAssociazioneMultiplaEspansa
    public class frmAssociazioneMultiplaEspansa : TelerikBase
    {
        /// <summary>
        /// Keeps this form's width and height per login under the key
        /// "FORM_ASSOCIAZIONE_MULTIPLA_ESPANSA"; Load reads the pair and FormClosed writes it.
        /// </summary>
        public ClsRecent rec = new ClsRecent();
        bool bModificheEffettuate = false;
        const string NomeClasse = "frmAssociazioneMultiplaEspansa";

        /// <summary>
        /// The document being edited; Elabora, GetAssociazioneMultifileCompleta and Esci all
        /// replace its AssociazioneMultifile list.
        /// </summary>
        ClsDocumento docCorrente = null;
        Form form = null;
        bool SDK;
        bool Visualizzazione;
        int idCodTabellaBase;
        System.Data.DataTable dtCorrente;
        /// <summary>
        /// Set by Init when the category has no linkable base tables; Load reads it to close the
        /// form before it is used.
        /// </summary>
        bool bChiudi;

        /// <summary>
        /// A snapshot of the document's links at open time, which Esci restores for a document
        /// whose IdDocumento is 0.
        /// </summary>
        ClsMultiFile_Associazione_Collection AssociazioneMultifileoriginane = new ClsMultiFile_Associazione_Collection();
        
        #region Costruttori
        /// <summary>
        /// Builds only the designer layout; without Init no viewers are added and docCorrente stays
        /// null.
        /// </summary>
        public frmAssociazioneMultiplaEspansa()
        {
            #region Impostazione nome metodo
            NomeMetodo = NomeClasse;
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            #endregion

            try
            {
                InitializeComponent();
            }

            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.NonDefinito);
            }
        }


        /// <summary>
        /// When SoloVisualizzazione is true, Init disables Elabora and passes the flag to each
        /// viewer, so the form only displays links.
        /// </summary>
        public frmAssociazioneMultiplaEspansa(ClsDocumento docCorrente, Form form, bool SDK, bool SoloVisualizzazione)
        {
            #region Impostazione nome metodo
            NomeMetodo = NomeClasse;
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            #endregion
            Init(docCorrente,form,SDK,SoloVisualizzazione,Chiamante);
        }

        /// <summary>
        /// Same as the four-argument constructor with editing allowed (SoloVisualizzazione false).
        /// </summary>
        public frmAssociazioneMultiplaEspansa(ClsDocumento docCorrente, Form form, bool SDK)
        {
            #region Impostazione nome metodo
            NomeMetodo = NomeClasse;
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            #endregion
            Init(docCorrente, form, SDK, false, Chiamante);
        }


         #region Init
        /// <summary>
        /// InitializeComponent has to run first, because the flow panel and menu item used below
        /// are created there; any exception is reported as NonDefinito and leaves the form partly
        /// built.
        /// </summary>
        private void Init(ClsDocumento docCorrente, Form form, bool SDK, bool bVisualizza, string Chiamante)
        {
            try
            {
                InitializeComponent();

                string Valore = "";

                // The TIPO_PRESENTAZIONE_MULTIPLA parameter is read for the current company and
                // login. "S", with case and spaces ignored (so " s " counts), stacks viewers top
                // to bottom, and any other value lays them out left to right. If the parameter is
                // not found, the designer's default direction is kept.
                if (ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.TIPO_PRESENTAZIONE_MULTIPLA, ClsFramework.CodiceDitta, ClsFramework.Login, out Valore))
                {
                    if(Valore.ToUpper().Trim() == "S")
                    {
                      flowLayoutPanel1.FlowDirection = FlowDirection.TopDown;
                    }
                    else
                    {
                        flowLayoutPanel1.FlowDirection = FlowDirection.LeftToRight;
                    }
                }
                               
                // Kept in fields so that the Load, Elabora and Esci handlers can reach the
                // document and the mode.
                this.docCorrente = docCorrente;
                this.form = form;
                this.SDK = SDK;
                Visualizzazione = bVisualizza;

                if(bVisualizza)
                {
                    btnElabora.Enabled = false;
                }
                else
                {
                    btnElabora.Enabled = true;
                }
                
                // A separate collection is filled, so later assignments to
                // docCorrente.AssociazioneMultifile do not replace this snapshot list.
                AssociazioneMultifileoriginane = new ClsMultiFile_Associazione_Collection();
                AssociazioneMultifileoriginane.AddRange(docCorrente.AssociazioneMultifile);
                // IdCategoria is nullable; if it has no value, .Value throws and the catch below
                // reports the error.
                clsTabelle_Collection AssociazioniBase = ClsMultiFile_CategoriaTabBase.GetTabelleAssocibiliMultifile(docCorrente.IdCategoria.Value);

                // With no tables, a Bloccante message is shown and bChiudi makes Load close the
                // form.
                if (AssociazioniBase.Count == 0)
                {
                    // ERROR: Non ci sono tabelle associate
                    ClsGestioneMessaggi.GeneraErrore(this, Chiamante, "Non ci sono tabelle base associate alla categoria: '" + ClsCategoria.TrovaNomeCategoria(docCorrente.IdCategoria.Value) + "'", ClsStrutture.enumTipoErrore.Bloccante);
                    bChiudi = true;
            
                }
                else
                {
                    int Posx = 9;
                    int Posy = 9;
                   
                    foreach(var b in AssociazioniBase)
                    {
                        #region ucVisualizzatoreMultifile
                        // One viewer per base-table code, in the order returned by the query. Each
                        // viewer receives the same document and read-only flag.
                        ucVisualizzatoreMultifile ucVisualizzatoreMultifileObj = new ucVisualizzatoreMultifile(docCorrente, form, SDK, b.Codice.Value,bVisualizza);
                        flowLayoutPanel1.Controls.Add(ucVisualizzatoreMultifileObj);
                        // The name includes the table code, and the OpenFilter handler tells
                        // viewers apart by comparing these names.
                        ucVisualizzatoreMultifileObj.Name = "ucVisualizzatoreMultifile_" + b.Codice.ToString();

                        ucVisualizzatoreMultifileObj.Location = new Point(Posx, Posy);

                        ucVisualizzatoreMultifileObj.OpenFilter += new EventHandler(ucVisualizzatoreMultifileObj_OpenFilter);
                        Posx += ucVisualizzatoreMultifileObj.Size.Height;

                        #endregion
                    }
                }
                
                
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.NonDefinito);
            }
        }

       
        #endregion Init

        #endregion Costruttori

        #region ucVisualizzatoreMultifileObj_OpenFilter
        /// <summary>
        /// When a viewer opens its filter, this closes the filter of every other viewer in the
        /// panel, so only the sender's stays open. If the ESPANSO_AUTOMATICO parameter is found and
        /// equals "N" (case and spaces ignored), nothing is closed. A missing parameter lets the
        /// closing go ahead.
        /// </summary>
        void ucVisualizzatoreMultifileObj_OpenFilter(object sender, EventArgs e)
        {
            string Valore = "";

            if (ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.ESPANSO_AUTOMATICO, ClsFramework.CodiceDitta, ClsFramework.Login, out Valore))
            {
                if (Valore.ToUpper().Trim() == "N")
                {
                    return;
                }
            }



            foreach (object obj in flowLayoutPanel1.Controls)
            {
                // The test matches the exact runtime type name, ignoring case, so other controls
                // in the panel are skipped.
                if (obj.GetType().Name.ToLower() == "ucVisualizzatoreMultifile".ToLower())
                {
                    try
                    {
                        if (((ucVisualizzatoreMultifile)(obj)).Name != ((ucVisualizzatoreMultifile)(sender)).Name)
                        {
                            ((ucVisualizzatoreMultifile)(obj)).ChiudiFiltro();
                        }
                    }
                    catch (Exception) { throw; }
                }
            }
        }
        #endregion ucVisualizzatoreMultifileObj_OpenFilter

        #region frmAssociazioneMultiplaEspansa_Load
        /// <summary>
        /// Runs after Init, inside the form's Load event.
        /// </summary>
        private void frmAssociazioneMultiplaEspansa_Load(object sender, EventArgs e)
        {
            #region Impostazione nome metodo
            NomeMetodo = "frmAssociazioneMultiplaEspansa_Load";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            #endregion

            try
            {
                // Set when Init found no tables for the category.
                if (bChiudi)
                {
                    this.Close();
                }

                int largezza;
                int altezza;
                // With a saved size for this login, the form is resized and centred; otherwise the
                // designer size of 950 x 554 is kept.
                if (rec.GetRecent(ClsFramework.Login, "FORM_ASSOCIAZIONE_MULTIPLA_ESPANSA", out largezza, out altezza))
                {
                    this.Width = largezza;
                    this.Height = altezza;
                    this.CenterToScreen();
                }
                
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
            }
        }
        #endregion frmAssociazioneMultiplaEspansa_Load

        #region frmAssociazioneMultiplaEspansa_FormClosed
        /// <summary>
        /// Stores the current size on every close, whether it comes from Esci, Elabora or the
        /// window frame, so the next Load can restore it.
        /// </summary>
        private void frmAssociazioneMultiplaEspansa_FormClosed(object sender, FormClosedEventArgs e)
        {
            #region Impostazione nome metodo
            NomeMetodo = "frmAssociazioneMultiplaEspansa_FormClosed";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            #endregion

            try
            {
                rec.SetRecent(ClsFramework.Login, "FORM_ASSOCIAZIONE_MULTIPLA_ESPANSA", this.Width, this.Height);
               
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
            }
        }
        #endregion frmAssociazioneMultiplaEspansa_FormClosed

        #region btnEsci_Click
        /// <summary>
        /// Leaves without writing links.
        /// </summary>
        private void btnEsci_Click(object sender, EventArgs e)
         {
            #region btnEsci_Click
            // IdDocumento is nullable: 0 restores the open-time snapshot, while any other value,
            // null included, clears the list.
            if (docCorrente.IdDocumento == 0)
            {
                docCorrente.AssociazioneMultifile = AssociazioneMultifileoriginane;
            }
            else
            {
                docCorrente.AssociazioneMultifile = null;
            }
            
            this.Close();
            #endregion
        }
        #endregion

        #region btnElabora_Click
        /// <summary>
        /// Writes the users' link changes for a document that already has an id.
        /// </summary>
        private void btnElabora_Click(object sender, EventArgs e)
        {
            radMenu.Focus();
            string Error = "";
            bool Ok = true;

            // For a document with id 0 nothing is written here, and the form just closes.
            if (docCorrente.IdDocumento == 0)
            {
                this.Close();
                return;
            }

            // Recupero da tutti i controll delle associazioni Multifile
            GetAssociazioneMultifileCompleta();

            #region Verifica Predefiniti
            // err gets one line per missing predefined value, and lista collects the matching
            // idBus values for the save structure.
            string err = "";
           List<int> lista = new List<int>();
            foreach (object obj in flowLayoutPanel1.Controls)
            {
                try { 
                    // The cast throws for controls that are not viewers, and the empty catch skips
                    // them.
                    ucVisualizzatoreMultifile temp = (ucVisualizzatoreMultifile)(obj);

                    if (temp.ElencoPredefiniti != null)
                    { 
                        foreach(Predefiniti p in temp.ElencoPredefiniti)
                        {
                            // The match ignores case and surrounding spaces: a predefined value "
                            // ABC " matches a link with ValoreKeyTabBase "abc". A link that is
                            // missing or flagged Cancella counts as not selected.
                            ClsMultiFile_Associazione a=docCorrente.AssociazioneMultifile.Find(x => x.ValoreKeyTabBase.Trim().ToLower() == p.Valore.Trim().ToLower());

                            if (a == null || a.Cancella)
                            {
                                clsTabelle t = clsTabelle.GetByPKStatic(temp.idCodTabellaBase);
                                err += "Nella tabella: '"+t.Descrizione+"' Valore predefinito: '" + p.Valore.Trim().ToLower() + "' non selezionato. " + Environment.NewLine;

                                lista.Add(p.idBus);
                            }
                        }
                    }
                }
                catch(Exception) { }
            }

            // If anything is missing, the user confirms. No returns at once, with the merged list
            // still on the document. Yes removes the affected save entries and runs the save
            // before the links are processed.
            if(!String.IsNullOrEmpty(err))
            {
                if (clsMessaggioCustom.showOptionSiNo(clsErrori.enumTipoErrore.confermaSN, err ) == ClsGestioneMessaggi.DialogResultBF.Yes)
                {
                    #region Aggiorno la struttura
                    foreach (int id in lista)
                    {
                        // Only entries whose ID matches and that are marked bPrincipale are
                        // removed.
                        docCorrente.BusSalvataggio.ListaInfoSalvataggio.RemoveAll(x => x.ID == id && x.bPrincipale);
                    }
                    #endregion

                    #region Salvataggio
                    string Errore = "";

                    // Saving needs both ids present and greater than zero.
                    if (docCorrente.IdDocumento != null && docCorrente.IdCategoria != null
                        && docCorrente.IdDocumento > 0 && docCorrente.IdCategoria > 0)
                    {
                        // A failed save marks Ok false and adds to Error, but the links are still
                        // processed.
                        if (!docCorrente.BusSalvataggio.salva(docCorrente.IdDocumento.Value, docCorrente.IdCategoria.Value, out Errore))
                        {
                            Ok = false;
                            Error += Errore + Environment.NewLine;
                        }
                    }
                    #endregion
                }
                else
                {
                    return;
                }
            }
            #endregion Verifica Predefiniti

            #region Salvataggio

            #region Cosa devo fare
            // Links flagged Cancella are deleted, links with IdAssociazione -1 are inserted, and
            // all others are left as they are. Each failure is added to Error, and the loop goes
            // on with the next link.
            foreach (ClsMultiFile_Associazione obj in docCorrente.AssociazioneMultifile)
            {
                string TmpError = string.Empty;

                if (obj.Cancella)
                {
                    // Cancello il record
                    if (!obj.Delete(out TmpError))
                    {
                        Ok = false;
                        Error += "Disassociazione valore: '" + obj.ValoreKeyTabBase + "' " + TmpError + Environment.NewLine;
                    }
                }
                else if (obj.IdAssociazione == -1)
                {
                    // Inserisco il record
                    if (!obj.Insert(out TmpError))
                    {
                        Ok = false;
                        Error += "Associazione valore: '" + obj.ValoreKeyTabBase + "' " + TmpError + Environment.NewLine;
                    }
                
                }
            }
            #endregion Cosa devo fare

            #region Messaggio da mostrare
            string Output = "";

            // On success the form closes before the message is shown; on failure it stays open and
            // the message lists every error.
            if(Ok)
            {
                // Message all good work
                Output = "Aggiornamento effettuato";
                this.Close();
            }
            else
            {
                // Message some error
                Output = "Aggiornamento non effettuato:" + Environment.NewLine + Error;
            }
            #endregion Messaggio da mostrare

            // Svuoto il contenuto
            docCorrente.AssociazioneMultifile = null;

            // The outcome is shown through the shared message handler with an empty sender and
            // caller, both on success and on failure.
            ClsGestioneMessaggi.GeneraErrore("", "", Output, ClsStrutture.enumTipoErrore.NonDefinito);
            #endregion
        }
        #endregion

        #region GetAssociazioneMultifileCompleta
        /// <summary>
        /// Concatenates every viewer's AssociazioneMultifile, in panel order, into a new collection
        /// that replaces the document's list. Controls that fail the cast or the AddRange are
        /// skipped by the empty catch.
        /// </summary>
        private void GetAssociazioneMultifileCompleta()
        {
            ClsMultiFile_Associazione_Collection a = new ClsMultiFile_Associazione_Collection();

            foreach (object obj in flowLayoutPanel1.Controls)
            {
                try
                {
                    ucVisualizzatoreMultifile temp = (ucVisualizzatoreMultifile)(obj);

                    a.AddRange(temp.AssociazioneMultifile);
                }
                catch (Exception) { }
            }

            docCorrente.AssociazioneMultifile = a;
        }
        #endregion

        #region Dispose
        /// <summary>
        /// Standard designer disposal of the components container, followed by the base form's
        /// disposal.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }
        #endregion

        #region InitializeComponent
        private System.ComponentModel.IContainer components = null;
        private System.Windows.Forms.FlowLayoutPanel flowLayoutPanel1;
        private Telerik.WinControls.UI.RadSplitContainer radSplitContainer1;
        private Telerik.WinControls.UI.SplitPanel splitPanel1;
        private Telerik.WinControls.UI.SplitPanel splitPanel2;
        private Telerik.WinControls.UI.RadMenu radMenu;
        private Telerik.WinControls.UI.RadMenuItem btnElabora;
        private Telerik.WinControls.UI.RadMenuItem btnEsci;
        private ucVisualizzatoreMultifile ucVisualizzatoreMultifile1;

        /// <summary>
        /// Builds a horizontal split: the top panel has a maximum height of 30 and holds the menu
        /// with Elabora and Esci, and the bottom panel holds the scrolling flow panel for the
        /// viewers. It also wires the Load and FormClosed handlers.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmAssociazioneMultiplaEspansa));
            this.radSplitContainer1 = new Telerik.WinControls.UI.RadSplitContainer();
            this.splitPanel1 = new Telerik.WinControls.UI.SplitPanel();
            this.radMenu = new Telerik.WinControls.UI.RadMenu();
            this.btnElabora = new Telerik.WinControls.UI.RadMenuItem();
            this.btnEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.splitPanel2 = new Telerik.WinControls.UI.SplitPanel();
            this.flowLayoutPanel1 = new System.Windows.Forms.FlowLayoutPanel();
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).BeginInit();
            this.radSplitContainer1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).BeginInit();
            this.splitPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).BeginInit();
            this.splitPanel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // radSplitContainer1
            // 
            this.radSplitContainer1.Controls.Add(this.splitPanel1);
            this.radSplitContainer1.Controls.Add(this.splitPanel2);
            this.radSplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radSplitContainer1.Location = new System.Drawing.Point(0, 0);
            this.radSplitContainer1.Name = "radSplitContainer1";
            this.radSplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal;
            this.radSplitContainer1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.radSplitContainer1.Size = new System.Drawing.Size(950, 554);
            this.radSplitContainer1.TabIndex = 3;
            this.radSplitContainer1.TabStop = false;
            this.radSplitContainer1.Text = "radSplitContainer1";
            // 
            // splitPanel1
            // 
            this.splitPanel1.Controls.Add(this.radMenu);
            this.splitPanel1.Location = new System.Drawing.Point(0, 0);
            this.splitPanel1.Name = "splitPanel1";
            this.splitPanel1.RootElement.MaxSize = new System.Drawing.Size(0, 30);
            this.splitPanel1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel1.Size = new System.Drawing.Size(950, 30);
            this.splitPanel1.SizeInfo.MaximumSize = new System.Drawing.Size(0, 30);
            this.splitPanel1.TabIndex = 0;
            this.splitPanel1.TabStop = false;
            this.splitPanel1.Text = "splitPanel1";
            // 
            // radMenu
            // 
            this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnElabora,
            this.btnEsci});
            this.radMenu.Location = new System.Drawing.Point(0, 0);
            this.radMenu.Name = "radMenu";
            this.radMenu.Size = new System.Drawing.Size(950, 27);
            this.radMenu.TabIndex = 9;
            this.radMenu.Text = "MENU METADATO";
            this.radMenu.ThemeName = "ThemeBF";
            // 
            // btnElabora
            // 
            this.btnElabora.AccessibleDescription = "Elabora";
            this.btnElabora.AccessibleName = "Elabora";
            this.btnElabora.Class = "";
            this.btnElabora.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnElabora.Image = ((System.Drawing.Image)(resources.GetObject("btnElabora.Image")));
            this.btnElabora.Name = "btnElabora";
            this.btnElabora.Tag = "Elabora";
            this.btnElabora.Text = "Elabora";
            this.btnElabora.ToolTipText = "Salva";
            this.btnElabora.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnElabora.Click += new System.EventHandler(this.btnElabora_Click);
            // 
            // btnEsci
            // 
            this.btnEsci.AccessibleDescription = "ESCI";
            this.btnEsci.AccessibleName = "ESCI";
            this.btnEsci.Class = "";
            this.btnEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnEsci.Image = ((System.Drawing.Image)(resources.GetObject("btnEsci.Image")));
            this.btnEsci.Name = "btnEsci";
            this.btnEsci.Tag = "Esci";
            this.btnEsci.Text = "Esci";
            this.btnEsci.ToolTipText = "Esci";
            this.btnEsci.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnEsci.Click += new System.EventHandler(this.btnEsci_Click);
            // 
            // splitPanel2
            // 
            this.splitPanel2.Controls.Add(this.flowLayoutPanel1);
            this.splitPanel2.Location = new System.Drawing.Point(0, 33);
            this.splitPanel2.Name = "splitPanel2";
            this.splitPanel2.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel2.Size = new System.Drawing.Size(950, 521);
            this.splitPanel2.TabIndex = 1;
            this.splitPanel2.TabStop = false;
            this.splitPanel2.Text = "splitPanel2";
            // 
            // flowLayoutPanel1
            // 
            this.flowLayoutPanel1.AutoScroll = true;
            this.flowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.flowLayoutPanel1.Location = new System.Drawing.Point(0, 0);
            this.flowLayoutPanel1.Name = "flowLayoutPanel1";
            this.flowLayoutPanel1.Padding = new System.Windows.Forms.Padding(6);
            this.flowLayoutPanel1.Size = new System.Drawing.Size(950, 521);
            this.flowLayoutPanel1.TabIndex = 2;
            // 
            // frmAssociazioneMultiplaEspansa
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.AutoScroll = true;
            this.ClientSize = new System.Drawing.Size(950, 554);
            this.Controls.Add(this.radSplitContainer1);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = "frmAssociazioneMultiplaEspansa";
            this.RootElement.ApplyShapeToControl = true;
            this.Text = "ASSOCIAZIONE MULTIPLA";
            this.ThemeName = "ThemeBF";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frmAssociazioneMultiplaEspansa_FormClosed);
            this.Load += new System.EventHandler(this.frmAssociazioneMultiplaEspansa_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).EndInit();
            this.radSplitContainer1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).EndInit();
            this.splitPanel1.ResumeLayout(false);
            this.splitPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).EndInit();
            this.splitPanel2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
        }
        #endregion
    }
    #endregion
}
