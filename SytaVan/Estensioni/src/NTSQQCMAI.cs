/*
 * Extends the inherited main console form with two toolbar buttons that act through a CLEHHBUSF
 * object. InitControls runs the base setup, then asks the console entity oCleCmai by late binding
 * whether that object exists; if it does, the form keeps a reference in objBusF and
 * CreaVociToolbar adds the buttons. The click handlers pass the form's mail view to objBusF.
 * Errors are routed through GestioneEccezioni, which uses the entity's oCleMsg when present and
 * CLN__STD.GestError otherwise.
 */
using System;
using System.Runtime.CompilerServices;
using DevExpress.XtraBars;
using Microsoft.VisualBasic.CompilerServices;

namespace SytaVan
{
#pragma warning disable

    public class NTSQQCMAI : NTSXXCMAI
    {
        /// <summary>
        /// Taken from oCleCmai in InitControls; it stays null when the entity reports no such
        /// object, and then CreaVociToolbar is never called.
        /// </summary>
        public CLEHHBUSF objBusF;
        /// <summary>
        /// Created in the constructor but added to the toolbar only when CreaVociToolbar finds
        /// every required module enabled.
        /// </summary>
        public NTSBarButtonItem tlbArchivia;
        public NTSBarButtonItem tlbVisualizza;

        public NTSQQCMAI()
        {
            this.tlbArchivia = new NTSBarButtonItem();
            this.tlbVisualizza = new NTSBarButtonItem();
        }

        /// <summary>
        /// The base setup must run first, because tlbMain and oCleCmai are read afterwards.
        /// </summary>
        public override void InitControls()
        {
            try
            {
                base.InitControls();
                // IsOggettoBusfEsistente and ocleBusF are read by name at run time, so a rename on
                // the entity side only fails here, when the form is initialised.
                if (Conversions.ToBoolean(NewLateBinding.LateGet(this.oCleCmai, null, "IsOggettoBusfEsistente", new object[0], null, null, null)))
                {
                    this.objBusF = (CLEHHBUSF)NewLateBinding.LateGet(this.oCleCmai, null, "ocleBusF", new object[0], null, null, null);
                    this.CreaVociToolbar();
                }
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                this.GestioneEccezioni(ex);
                ProjectData.ClearProjectError();
            }
        }

        /// <summary>
        /// Shows an exception through oCleMsg.GestScriptException when the entity has one;
        /// otherwise CLN__STD.GestError logs it with this form as owner.
        /// </summary>
        public virtual void GestioneEccezioni(Exception expt)
        {
            try
            {
                if (NewLateBinding.LateGet(this.oCleCmai, null, "oCleMsg", new object[0], null, null, null) != null)
                {
                    object obj = NewLateBinding.LateGet(this.oCleCmai, null, "oCleMsg", new object[0], null, null, null);
                    string name = "GestScriptException";
                    object[] argomenti = new object[1] { expt };
                    bool[] copiaIndietro = new bool[1] { true };
                    // The copy-back flag lets the called method replace the exception argument;
                    // the replacement is written back only into the local expt.
                    NewLateBinding.LateCall(obj, null, name, argomenti, null, null, copiaIndietro, true);
                    if (copiaIndietro[0])
                    {
                        expt = (Exception)Conversions.ChangeType(RuntimeHelpers.GetObjectValue(argomenti[0]), typeof(Exception));
                    }
                }
                else
                {
                    object target = this;
                    CLN__STD.GestError(expt, ref target, "", this.oApp.InfoError, this.oApp.ErrorLogFile, true);
                }
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                object ob = null;
                // If the late-bound call itself fails, the original exception is still logged,
                // this time with no owner object.
                CLN__STD.GestError(expt, ref ob, "", this.oApp.InfoError, this.oApp.ErrorLogFile, true);
                ProjectData.ClearProjectError();
            }
        }

        /// <summary>
        /// Same routing as GestioneEccezioni, but for messages.
        /// </summary>
        public virtual void GestioneMessaggi(string tipo, string messaggio)
        {
            try
            {
                if (NewLateBinding.LateGet(this.oCleCmai, null, "oCleMsg", new object[0], null, null, null) != null)
                {
                    object obj = NewLateBinding.LateGet(this.oCleCmai, null, "oCleMsg", new object[0], null, null, null);
                    string name = "GestMessaggi";
                    object[] argomenti = new object[2] { tipo, messaggio };
                    bool[] copiaIndietro = new bool[2] { true, true };
                    NewLateBinding.LateCall(obj, null, name, argomenti, null, null, copiaIndietro, true);
                    if (copiaIndietro[0])
                    {
                        tipo = (string)Conversions.ChangeType(RuntimeHelpers.GetObjectValue(argomenti[0]), typeof(string));
                    }

                    if (copiaIndietro[1])
                    {
                        messaggio = (string)Conversions.ChangeType(RuntimeHelpers.GetObjectValue(argomenti[1]), typeof(string));
                    }
                }
                else
                {
                    // Without oCleMsg only the text is shown; tipo is ignored.
                    this.oApp.MsgBoxInfo(messaggio);
                }
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                object ob = this;
                CLN__STD.GestError(ex, ref ob, "", this.oApp.InfoError, this.oApp.ErrorLogFile, true);
                ProjectData.ClearProjectError();
            }
        }

        /// <summary>
        /// Does nothing unless objBusF.Inizializzazione returns true.
        /// </summary>
        public virtual void CreaVociToolbar()
        {
            NTSBarButtonItem ntsBarButtonItem = null;
            var enumeratore = default(System.Collections.IEnumerator);
            try
            {
                if (!this.objBusF.Inizializzazione())
                    return;

                try
                {
                    // Looks for the button named tlbinfodate, compared in lower case. If more than
                    // one link matches, the last one wins.
                    enumeratore = this.tlbMain.ItemLinks.GetEnumerator();
                    while (enumeratore.MoveNext())
                    {
                        object current = RuntimeHelpers.GetObjectValue(enumeratore.Current);
                        if (current.GetType() == typeof(DevExpress.XtraBars.BarButtonItemLink) && Operators.CompareString(((DevExpress.XtraBars.BarButtonItemLink)current).Item.Name.ToLower(), "tlbinfodate", false) == 0)
                            ntsBarButtonItem = (NTSBarButtonItem)NewLateBinding.LateGet(current, null, "Item", new object[0], null, null, null);
                    }
                }
                finally
                {
                    if (enumeratore is IDisposable)
                        (enumeratore as IDisposable).Dispose();
                }
                // Both buttons need the integration and e-mail archiving modules. Archivia also
                // needs the archiving module, so Visualizza can appear on its own.
                if (this.objBusF.IsModuloIntegrazioneAbilitato & this.objBusF.IsModuloArchiviazioneEmailAbilitato)
                {
                    if (this.objBusF.IsModuloArchiviazioneAbilitato)
                    {
                        // ImpostaTastoArchivia receives the button by ref, so the method may set
                        // up the item or swap it for another before the handler is attached.
                        this.objBusF.ImpostaTastoArchivia(ref this.tlbArchivia);
                        (this.tlbArchivia).ItemClick += new ItemClickEventHandler(this.ArchiviazioneDaToolbar);
                        if (ntsBarButtonItem != null)
                        {

                            this.tlbMain.BeginUpdate();
                            // Inserted before the first link of the tlbinfodate button. Visualizza
                            // is inserted before the same link afterwards, so the order is
                            // Archivia, Visualizza, tlbinfodate. Without that button, both are
                            // appended at the end.
                            this.tlbMain.ItemLinks.Insert(ntsBarButtonItem.Links[0], this.tlbArchivia);
                            this.tlbMain.EndUpdate();
                        }
                        else
                            this.tlbMain.AddItem(this.tlbArchivia);
                    }

                    this.objBusF.ImpostaTastoVisualizza(ref this.tlbVisualizza);
                    (this.tlbVisualizza).ItemClick += new ItemClickEventHandler(this.VisualizzazioneDaToolbar);
                    if (ntsBarButtonItem != null)
                    {

                        this.tlbMain.BeginUpdate();
                        this.tlbMain.ItemLinks.Insert(ntsBarButtonItem.Links[0], this.tlbVisualizza);
                        this.tlbMain.EndUpdate();
                    }
                    else
                        tlbMain.AddItem(this.tlbVisualizza);
                }

                // Tooltips are refreshed after the items change, so the new buttons get theirs.
                this.tlbMain.NTSSetToolTip();
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                this.GestioneEccezioni(ex);
                ProjectData.ClearProjectError();
            }
        }

        /// <summary>
        /// The form and its wbEmail browser go by ref, and whatever the method returns is written
        /// back.
        /// </summary>
        public virtual void ArchiviazioneDaToolbar(object sender, ItemClickEventArgs e)
        {
            try
            {
                CLEHHBUSF objBusF = this.objBusF;
                NTSXXVMAI oForm = this.ceXxvmai;
                NTSXXVMAI ceForm;
                System.Windows.Forms.WebBrowser browser = (ceForm = this.ceXxvmai).wbEmail;
                objBusF.ConsoleEmail_ArchiviazioneDaToolbar(ref oForm, ref browser);
                // The cast throws if the returned browser is not of wbEmail's type; that exception
                // is handled by the catch below.
                ceForm.wbEmail = (CybeRioBrowser)browser;
                this.ceXxvmai = oForm;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                this.GestioneEccezioni(ex);
                ProjectData.ClearProjectError();
            }
        }

        public virtual void VisualizzazioneDaToolbar(object sender, ItemClickEventArgs e)
        {
            try
            {
                // ceXxvmai is passed by value, so the method can change the form's state but
                // cannot replace the form.
                this.objBusF.ConsoleEmail_VisualizzazioneDaToolbar(this.ceXxvmai);
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                this.GestioneEccezioni(ex);
                ProjectData.ClearProjectError();
            }
        }
    }
}
