/*
 * Lets the logged-in user create, rename, delete and copy scanner profiles, each made of a profile
 * row plus a current-values record and a default-values record. The constructor places a
 * UcParametriScanner in the lower panel, Load fills the profile drop-down, and each selection
 * sends the profile code to that control. Saving reads the values back from the control, writes
 * all three records, then reloads the list. The drop-down and the hidden text box take turns on
 * screen: while the drop-down is hidden, GetCodiceProfilo returns -1, and that is how saving tells
 * a new profile from an existing one.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using UtilityInterfaccia;
using GestoreFramework;

namespace BF_Twain
{
    public partial class ParametriScanner : TelerikBase
    {
        /// <summary>
        /// Single editor control for the form's lifetime: it shows a profile's settings and returns
        /// the edited values on save.
        /// </summary>
        UcParametriScanner ucParametriScanner1;

        public ParametriScanner()
        {
            InitializeComponent();

            this.Icon = this.Icon;
            // Created after InitializeComponent, because splitPanel4 only exists once that call
            // has run.
            ucParametriScanner1 = new UcParametriScanner();
            this.splitPanel4.Controls.Add(ucParametriScanner1);  

        }

        private void ParametriScanner_Load(object sender, EventArgs e)
        {
            CaricaProfili();
            // Only administrators get the button that copies a profile to other users.
            if (ClsFramework.IsAmministratore == true)
                btnPropagaProfilo.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            else
                btnPropagaProfilo.Visibility = Telerik.WinControls.ElementVisibility.Hidden; 
        }

        /// <summary>
        /// Returns the form to existing-profile mode and rebinds the drop-down to the login's
        /// profiles, which replaces the designer's two placeholder items. Without a login nothing
        /// changes, so the drop-down stays hidden and every profile code reads as -1.
        /// </summary>
        private void CaricaProfili()
        {
            if (ClsFramework.Login != null)
            {
                cmbProfili.Text = "";
                cmbProfili.Visible = true;
                txtProfilo.Visible = false; 
                ClsAcquisizione_Profili.ClsAcquisizione_Profili_Collection lt = new ClsAcquisizione_Profili().GetByPKlogin(ClsFramework.Login);

                cmbProfili.DataSource = lt;
                cmbProfili.DisplayMember = "Descrizione";
                cmbProfili.ValueMember = "Codice";
            }
        }

        private void cmbProfili_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            // When nothing is selected, or the drop-down is hidden, -1 is passed to the control.
            Int32 pCodice = GetCodiceProfilo();

            ucParametriScanner1.SetParametriScannerProfili(pCodice);
        }

        /// <summary>
        /// Returns -1 when the drop-down is hidden, has no selection, or anything throws; a null
        /// SelectedValue makes GetType throw, and the catch turns that into -1. SelectedValue may
        /// be the Int32 code or the whole profile object, so both cases are handled: for example, a
        /// bound Codice of 7 returns 7.
        /// </summary>
        private Int32 GetCodiceProfilo()
        {
            try
            {
                if (cmbProfili.Visible == false || cmbProfili.SelectedIndex < 0)
                {
                    return -1; 
                }

                var selectedValue =  this.cmbProfili.SelectedValue;

                int outIndex = 0;

                if (selectedValue.GetType().Name == "Int32")
                {
                    outIndex = Convert.ToInt32(selectedValue);
                }
                else
                {
                    outIndex = ((ClsAcquisizione_Profili)this.cmbProfili.SelectedValue).Codice; 
                }

                return outIndex; 
            }
            catch (Exception) { }

            return -1; 
        }

        private void splitPanel5_Click(object sender, EventArgs e)
        {

        }

        private void btnChiudi_Click(object sender, EventArgs e)
        {
            this.Close(); 
        }

        private void btnSalvaProfilo_Click(object sender, EventArgs e)
        {
            // Edited values are captured before any database work.
            ClsAcquisizioneValori parametriInseriti = ucParametriScanner1.GetParametriScanner();

            // Placeholders only: the first branch replaces them with lookups, which may return
            // null, and the second branch nulls them.
            ClsAcquisizioneValoriCorrenti parCorrenti = new ClsAcquisizioneValoriCorrenti();
            ClsAcquisizioneValoriDefault parDefault = new ClsAcquisizioneValoriDefault();
            
            int profilo = GetCodiceProfilo();

            if (profilo >-1)
            {
                ClsAcquisizione_Profili aPrf = new ClsAcquisizione_Profili();

                aPrf = aPrf.GetByPK(profilo, ClsFramework.Login);

                if (aPrf != null)
                {
                    // The drop-down text becomes the description, so typing over the selected
                    // entry renames the profile.
                    aPrf.Descrizione = cmbProfili.Text;
                    aPrf.Update();
                }

               parCorrenti = parCorrenti.GetByPK(profilo, ClsFramework.Login);
               parDefault = parDefault.GetByPK(profilo, ClsFramework.Login);

            }
            else
            {
                // Trim is used only for this check; the description is stored with any surrounding
                // spaces.
                if (string.IsNullOrEmpty(txtProfilo.Text.Trim())) {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, "", "inserire la descrizione del profilo.", Utility.ClsStrutture.enumTipoErrore.Messaggio);  
                    return ;
                }

                // The value returned by Insert is used as the new profile's code.
                profilo = new ClsAcquisizione_Profili() { Descrizione = txtProfilo.Text, Utente = ClsFramework.Login }.Insert();

                parCorrenti = null;
                parDefault = null;
            }

            // Reached when the lookup found no row or the profile is new; the cast to short keeps
            // only the low 16 bits, so codes must fit in Int16.
            if (parCorrenti == null)
            {
                parCorrenti = new ClsAcquisizioneValoriCorrenti();
                parCorrenti.CodiceProfilo = (short) profilo;

            };

            if (parDefault == null)
            {
                parDefault = new ClsAcquisizioneValoriDefault();
                parDefault.CodiceProfilo = (short) profilo;
            };

            // CodiceProfilo is not touched by this call, so it must already be set on both
            // records.
            ValorizzaValori(parametriInseriti, parCorrenti, parDefault, ClsFramework.Login);
           
            parCorrenti.Update();
            parDefault.Update();
        
            // Rebinding drops the selection, so the saved profile is selected again by its code,
            // and a failure there is ignored.
            CaricaProfili();
           
            try
            {
                this.cmbProfili.SelectedValue = Convert.ToInt32(profilo);
            }
           catch (Exception){}
           
            GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, "", "Aggiornamento effettuato.", Utility.ClsStrutture.enumTipoErrore.Messaggio);

        }

        /// <summary>
        /// Copies the same ten settings into both records and stamps both with the login.
        /// </summary>
        private static void ValorizzaValori(ClsAcquisizioneValori valoriInseriti, ClsAcquisizioneValoriCorrenti valoricorrenti, ClsAcquisizioneValoriDefault valoriDefault, string Login)
        {
            valoricorrenti.Alimentazione = valoriInseriti.Alimentazione;
            valoricorrenti.Contrasto = valoriInseriti.Contrasto;
            valoricorrenti.Deskew = valoriInseriti.Deskew;
            valoricorrenti.Duplex = valoriInseriti.Duplex;
            valoricorrenti.EliminaPagineBianche = valoriInseriti.EliminaPagineBianche;
            valoricorrenti.FormatoPagina = valoriInseriti.FormatoPagina;
            valoricorrenti.Luminosita = valoriInseriti.Luminosita;
            valoricorrenti.Risoluzione = valoriInseriti.Risoluzione;
            valoricorrenti.TipoAcquisizione = valoriInseriti.TipoAcquisizione;
            valoricorrenti.TipoImmagine = valoriInseriti.TipoImmagine;
            valoricorrenti.Utente = Login;

            valoriDefault.Alimentazione = valoriInseriti.Alimentazione;
            valoriDefault.Contrasto = valoriInseriti.Contrasto;
            valoriDefault.Deskew = valoriInseriti.Deskew;
            valoriDefault.Duplex = valoriInseriti.Duplex;
            valoriDefault.EliminaPagineBianche = valoriInseriti.EliminaPagineBianche;
            valoriDefault.FormatoPagina = valoriInseriti.FormatoPagina;
            valoriDefault.Luminosita = valoriInseriti.Luminosita;
            valoriDefault.Risoluzione = valoriInseriti.Risoluzione;
            valoriDefault.TipoAcquisizione = valoriInseriti.TipoAcquisizione;
            valoriDefault.TipoImmagine = valoriInseriti.TipoImmagine;
            valoriDefault.Utente = Login;
        }

        /// <summary>
        /// From now on GetCodiceProfilo returns -1, so the next save inserts a new profile. The
        /// editor control keeps its current values, which become the new profile's starting point.
        /// </summary>
        private void btnNuovoProfilo_Click(object sender, EventArgs e)
        {
            txtProfilo.Text = ""; 
            txtProfilo.Visible = true;
            cmbProfili.Visible = false; 
        }

        private void btnAnnulla_Click(object sender, EventArgs e)
        {
            // Leaves new-profile mode and reloads the saved profiles from the database.
            CaricaProfili(); 
        }

        /// <summary>
        /// Copies the selected profile's stored records, not unsaved edits in the control, to each
        /// user picked in the dialog.
        /// </summary>
        private void btnPropagaProfilo_Click(object sender, EventArgs e)
        {
            try
            {
                Int32 codiceProfilo = GetCodiceProfilo();
                // Code 0 is rejected here, although saving treats 0 as an existing profile.
                if (codiceProfilo <= 0)
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, "", "Selezionare un profilo valido.", Utility.ClsStrutture.enumTipoErrore.Messaggio);
                    return; 
                }

                string descrizioneProfilo = cmbProfili.Text;

                frmSelezionaUtenti  frm = new frmSelezionaUtenti(descrizioneProfilo);
                frm.ShowDialog();


                // A null list skips everything; an empty one finishes with no message.
                if (frm.ltUtentiSelezionati != null)
                {
                    bool elaborato = false;

                    ClsAcquisizioneValoriCorrenti parCorrenti = new ClsAcquisizioneValoriCorrenti();
                    ClsAcquisizioneValoriDefault parDefault = new ClsAcquisizioneValoriDefault();

                    // Loaded once; if either record is missing, the first assignment inside the
                    // loop throws and the outer catch reports the error.
                    parCorrenti = parCorrenti.GetByPK(codiceProfilo, ClsFramework.Login);
                    parDefault = parDefault.GetByPK(codiceProfilo, ClsFramework.Login);

                    foreach (string uSelez in frm.ltUtentiSelezionati)
                    {
                        // A target user's same-named profile is deleted first. A failure stops the
                        // whole run, and users handled before it keep their copies.
                        if (ClsAcquisizione_Profili.GetEsistenzaByDescrizioneLogin(descrizioneProfilo, uSelez))
                        {
                            if (!EliminaProfilo(null, uSelez, descrizioneProfilo))
                            {
                                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, "", "Attenzione non è stato possibile eliminare il profilo " + descrizioneProfilo + " per l'utente " + uSelez + ". " +
                                         System.Environment.NewLine
                                         + "Elaborazione sospesa.",
                                        Utility.ClsStrutture.enumTipoErrore.Messaggio);

                                return;
                            }
                        }

                        int profilo = new ClsAcquisizione_Profili() { Descrizione = descrizioneProfilo, Utente = uSelez }.Insert();

                        parCorrenti.CodiceProfilo = (Int16) profilo;
                        parCorrenti.Utente = uSelez;
                        // The same two objects are reused for every user; IsNew is set before each
                        // Update so each user gets rows of their own.
                        parCorrenti.IsNew = true; 
                        parCorrenti.Update(); 

                        parDefault.CodiceProfilo = (Int16) profilo;
                        parDefault.Utente = uSelez;
                        parDefault.IsNew = true; 
                        parDefault.Update(); 

                        elaborato = true;
                    }

                    if (elaborato)
                    {
                        // Shown only if at least one user was processed.
                        GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, "", "Elaborazione terminata.", Utility.ClsStrutture.enumTipoErrore.Messaggio);
                    }
                }
            }
            catch (Exception m)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, "", "Errore nell'aggiornamento dei profili . Err:."
                   + m.Message,
                   Utility.ClsStrutture.enumTipoErrore.Messaggio);
            }

        }

        private void btnEliminaProfilo_Click(object sender, EventArgs e)
        {
            if (cmbProfili.Visible == false || cmbProfili.SelectedIndex < 0)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, "", "Selezionare  il profilo da eliminare. ", Utility.ClsStrutture.enumTipoErrore.Messaggio);
                return;
            }

            int codice= 0; 

            // Parsing succeeds when SelectedValue is the integer code; if it is a profile object,
            // the result depends on that type's ToString.
            if(! int.TryParse(this.cmbProfili.SelectedValue.ToString(), out codice)) 
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, "", "Non è stato possibile estrarre il codice profilo. ", Utility.ClsStrutture.enumTipoErrore.Messaggio);
                   return; 
            }

            // The list is reloaded only on success, because EliminaProfilo reports its own errors.
            if (EliminaProfilo(codice, ClsFramework.Login, "")) {
                CaricaProfili(); 
            }
        }

        /// <summary>
        /// Finds the profile by code when one is given, otherwise by description and login. It
        /// deletes the current values, then the default values, then the user's preference record
        /// if that record's LastProfilo points at this profile, and finally the profile row.
        /// </summary>
        private bool EliminaProfilo(Nullable<int> idCodice, string login, string descrizione)
        {
            try
            {
                ClsAcquisizione_Profili aPrf = new ClsAcquisizione_Profili(); 

                if (idCodice.HasValue)
                {
                    aPrf = aPrf.GetByPK(idCodice.Value, login);
                }
                else
                {
                   aPrf =  aPrf.GetByPKLoginDescrizione(descrizione, login);
                }

               // A profile that cannot be found counts as already deleted, which lets propagation
               // go ahead.
               if (aPrf == null) return true; //lo consideriamo già eliminato

                new ClsAcquisizioneValoriCorrenti().GetByPK(aPrf.Codice, login).Delete();
                new ClsAcquisizioneValoriDefault().GetByPK(aPrf.Codice, login).Delete();

                ClsAcquisizione_PreferenzeUtenti aPre = new ClsAcquisizione_PreferenzeUtenti(); 

                aPre = aPre.GetByLogin(login); 
                if (aPre != null)
                {
                    if (aPre.LastProfilo == aPrf.Codice)
                        aPre.Delete(); 
                }

                aPrf.Delete();

                return true; 
            }
            catch (Exception m)
            {
                // Any failure, including a missing values record, ends up here and returns false;
                // deletions that already ran are not undone.
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, "", "Errore nell'eliminazione del profilo. Err:."
                      + m.Message,
                      Utility.ClsStrutture.enumTipoErrore.Messaggio);

                return false ;
            }
        }
    }
}
