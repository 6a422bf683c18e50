using System;
using System.Runtime.CompilerServices;
using DevExpress.XtraBars;
using Microsoft.VisualBasic.CompilerServices;

namespace SytaVan
{
#pragma warning disable

    public class NTSQQCMAI : NTSXXCMAI
    {
        public CLEHHBUSF objBusF;
        public NTSBarButtonItem tlbArchivia;
        public NTSBarButtonItem tlbVisualizza;

        public NTSQQCMAI()
        {
            this.tlbArchivia = new NTSBarButtonItem();
            this.tlbVisualizza = new NTSBarButtonItem();
        }

        public override void InitControls()
        {
            try
            {
                base.InitControls();
                if (Conversions.ToBoolean(NewLateBinding.LateGet(this.oCleCmai, null, "IsOggettoBusfEsistente", new object[0], null, null, null)))
                {
                    this.objBusF = (CLEHHBUSF)NewLateBinding.LateGet(this.oCleCmai, null, "ocleBusF", new object[0], null, null, null);
                    this.CreaVociToolbar();
                }
            }
            catch (Exception at)
            {
                ProjectData.SetProjectError(at);
                Exception ex = at;
                this.GestioneEccezioni(ex);
                ProjectData.ClearProjectError();
            }
        }

        public virtual void GestioneEccezioni(Exception expt)
        {
            try
            {
                if (NewLateBinding.LateGet(this.oCleCmai, null, "oCleMsg", new object[0], null, null, null) != null)
                {
                    object obj = NewLateBinding.LateGet(this.oCleCmai, null, "oCleMsg", new object[0], null, null, null);
                    string name = "GestScriptException";
                    object[] array = new object[1] { expt };
                    object[] array2 = array;
                    bool[] array3 = new bool[1] { true };
                    bool[] array4 = array3;
                    NewLateBinding.LateCall(obj, null, name, array, null, null, array3, true);
                    if (array4[0])
                    {
                        expt = (Exception)Conversions.ChangeType(RuntimeHelpers.GetObjectValue(array2[0]), typeof(Exception));
                    }
                }
                else
                {
                    Exception expt2 = expt;
                    object target = (object)this;
                    CLN__STD.GestError(expt2, ref target, "", this.oApp.InfoError, this.oApp.ErrorLogFile, true);
                }
            }
            catch (Exception at)
            {
                ProjectData.SetProjectError(at);
                Exception ex = at;
                Exception expt3 = expt;
                object ob = (object)null;
                CLN__STD.GestError(expt3, ref ob, "", this.oApp.InfoError, this.oApp.ErrorLogFile, true);
                ProjectData.ClearProjectError();
            }
        }

        public virtual void GestioneMessaggi(string tipo, string messaggio)
        {
            try
            {
                if (NewLateBinding.LateGet(this.oCleCmai, null, "oCleMsg", new object[0], null, null, null) != null)
                {
                    object obj = NewLateBinding.LateGet(this.oCleCmai, null, "oCleMsg", new object[0], null, null, null);
                    string name = "GestMessaggi";
                    object[] array = new object[2] { tipo, messaggio };
                    object[] array2 = array;
                    bool[] array3 = new bool[2] { true, true };
                    bool[] array4 = array3;
                    NewLateBinding.LateCall(obj, null, name, array, null, null, array3, true);
                    if (array4[0])
                    {
                        tipo = (string)Conversions.ChangeType(RuntimeHelpers.GetObjectValue(array2[0]), typeof(string));
                    }

                    if (array4[1])
                    {
                        messaggio = (string)Conversions.ChangeType(RuntimeHelpers.GetObjectValue(array2[1]), typeof(string));
                    }
                }
                else
                {
                    this.oApp.MsgBoxInfo(messaggio);
                }
            }
            catch (Exception at)
            {
                ProjectData.SetProjectError(at);
                Exception ex = at;
                Exception expt = ex;
                object ob = (object)this;
                CLN__STD.GestError(expt, ref ob, "", this.oApp.InfoError, this.oApp.ErrorLogFile, true);
                ProjectData.ClearProjectError();
            }
        }

        public virtual void CreaVociToolbar()
        {
            NTSBarButtonItem ntsBarButtonItem = (NTSBarButtonItem)null;
            var dis = default(System.Collections.IEnumerator);
            try
            {
                if (!this.objBusF.Inizializzazione())
                    return;

                try
                {
                    dis = this.tlbMain.ItemLinks.GetEnumerator();
                    while (dis.MoveNext())
                    {
                        object current = RuntimeHelpers.GetObjectValue(dis.Current);
                        if (current.GetType() == typeof(DevExpress.XtraBars.BarButtonItemLink) && Operators.CompareString(((DevExpress.XtraBars.BarButtonItemLink)current).Item.Name.ToLower(), "tlbinfodate", false) == 0)
                            ntsBarButtonItem = (NTSBarButtonItem)NewLateBinding.LateGet(current, (Type)null, "Item", new object[0], (string[])null, (Type[])null, (bool[])null);
                    }
                }
                finally
                {
                    if (dis is IDisposable)
                        (dis as IDisposable).Dispose();
                }
                if (this.objBusF.IsModuloIntegrazioneAbilitato & this.objBusF.IsModuloArchiviazioneEmailAbilitato)
                {
                    if (this.objBusF.IsModuloArchiviazioneAbilitato)
                    {
                        this.objBusF.ImpostaTastoArchivia(ref this.tlbArchivia);
                        (this.tlbArchivia).ItemClick += new ItemClickEventHandler(this.ArchiviazioneDaToolbar);
                        if (ntsBarButtonItem != null)
                        {

                            this.tlbMain.BeginUpdate();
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

                this.tlbMain.NTSSetToolTip();
            }
            catch (Exception at)
            {
                ProjectData.SetProjectError(at);
                Exception expt = at;
                this.GestioneEccezioni(expt);
                ProjectData.ClearProjectError();
            }
        }

        public virtual void ArchiviazioneDaToolbar(object sender, ItemClickEventArgs e)
        {
            try
            {
                CLEHHBUSF objBusF = this.objBusF;
                NTSXXVMAI oForm = this.ceXxvmai;
                NTSXXVMAI ceForm;
                System.Windows.Forms.WebBrowser local = (ceForm = this.ceXxvmai).wbEmail;
                objBusF.ConsoleEmail_ArchiviazioneDaToolbar(ref oForm, ref local);
                ceForm.wbEmail = (CybeRioBrowser)(object)local;
                this.ceXxvmai = oForm;
            }
            catch (Exception at)
            {
                ProjectData.SetProjectError(at);
                Exception expt = at;
                this.GestioneEccezioni(expt);
                ProjectData.ClearProjectError();
            }
        }

        public virtual void VisualizzazioneDaToolbar(object sender, ItemClickEventArgs e)
        {
            try
            {
                this.objBusF.ConsoleEmail_VisualizzazioneDaToolbar(this.ceXxvmai);
            }
            catch (Exception at)
            {
                ProjectData.SetProjectError(at);
                Exception ex = at;
                this.GestioneEccezioni(ex);
                ProjectData.ClearProjectError();
            }
        }
    }
}
