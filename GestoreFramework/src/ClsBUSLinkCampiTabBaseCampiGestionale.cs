/*
 * Manages the link between a field of a base table, identified by company, base table code and
 * field code, and a field of a gestionale table, moving data to and from
 * DB.BUS_LinkCampiTabBaseCampiGestionale records. Reads go through GetByPK or GetAllCollection,
 * which convert each record with GetLinkCampiTabBaseTabGestionaleGestitiByDB; writes go through
 * Insert, Update and Delete, which each rebuild a record from the current properties.
 * ValidaDatiMessaggio checks the required values, fills in the gestionale table from the
 * table-level link when it is missing, confirms that the field exists, and compares the two
 * fields' types. ValidaDati turns that text into a bool and a blocking error. Errors give null, 0
 * or the exception text.
 */
using System;
using System.Collections.Generic;
using Utility;
using GestoreMessaggi;
using GestoreFiles;
namespace GestoreFramework
{
    public class ClsBUSLinkCampiTabBaseCampiGestionale : Cls_Base
    {
        #region "Variabili locali"
        private const string NomeClasse = "ClsBUSLinkCampiTabBaseCampiGestionale";
        /// <summary>
        /// The sender for errors raised in the static methods, which have no instance
        /// senderPerGestore.
        /// </summary>
        private static object senderStatico;
        private string aziendaBusiness;
        /// <summary>
        /// Only stored and exposed through IsNew; Insert, Update and Delete do not read it.
        /// </summary>
        private bool isNew;
        private int? codTabBase;
        private int? codCampoTabBase;
        private string descrCampoTabBase;
        private string campoTabellaGestionale;
        /// <summary>
        /// Not read from or written to the link record; when it is empty, ValidaDatiMessaggio fills
        /// it from the table-level link of aziendaBusiness and codTabBase.
        /// </summary>
        private string tabellaGestionale;

        #endregion
        #region Costruttori

        public ClsBUSLinkCampiTabBaseCampiGestionale() : base() { }

        public ClsBUSLinkCampiTabBaseCampiGestionale(object sender) : base(sender)
        {}

        #endregion
        #region Funzioni pubbliche
        /// <summary>
        /// Returns an empty string when the link is valid and the error text otherwise. A missing
        /// company name only starts the message and checking goes on; the next missing value
        /// appends its own text and returns at once, so a null company and a null table code give
        /// both sentences together.
        /// </summary>
        public string ValidaDatiMessaggio()
        {
            string nomeMetodo = "ValidaDati";
            string chiamante = Cls_Base.GetChiamante(NomeClasse, nomeMetodo);

            string messaggioErrore = string.Empty;
            
            try
            {
                if (aziendaBusiness == null | aziendaBusiness == string.Empty)
                { messaggioErrore = "Il nome azienda non può essere nullo."; 
                 }

                if (codTabBase == null)
                {
                    
                    messaggioErrore += "La tabella base non può essere nulla."; return messaggioErrore; 
                    
                }

                if (codCampoTabBase == null)
                {
                    messaggioErrore += "Il campo della tabella base non può essere nullo.";
                 return messaggioErrore; 
                    
                }
                if (DescrCampoTabBase == null | DescrCampoTabBase == string.Empty)
                {
                    messaggioErrore += "La descrizione del campo   non può essere nullo.";
                    return messaggioErrore; 
                }

                if (campoTabellaGestionale == null | campoTabellaGestionale == string.Empty)
                {
                    messaggioErrore += "Il campo della tabella del gestionale  non può essere nullo.";
                  
                    return messaggioErrore; 
                    
                  }

                // Filled in place, so after validation the object keeps the resolved table name;
                // objects loaded through GetByPK or GetAllCollection reach this point without one.
                if(TabellaGestionale==string.Empty ||TabellaGestionale==null)
                {
                   
                    ClsBUSLinkTabBaseTabGestionale b= ClsBUSLinkTabBaseTabGestionale.GetByPK(this.aziendaBusiness, this.codTabBase);
                    this.tabellaGestionale = b.TabellaGestionale;
                }
                // Asks the DB layer whether the field can be selected from that table for the
                // company; the message set here replaces any earlier text, such as the
                // missing-company sentence.
                if (campoTabellaGestionale!=string.Empty &&DB.filtro.chekSelect(aziendaBusiness, TabellaGestionale, campoTabellaGestionale) == false)
                {
                    messaggioErrore= "Il campo " + campoTabellaGestionale +" della tabella del gestionale non è esistente" ;
                    return messaggioErrore; 
                    
                }
                // Reads the gestionale column's type description and type code, and the base table
                // field by table code and field code, so the two can be compared.
                DB.filtro filtrogestionale = ClsFiltro.GetTipoColonna(aziendaBusiness, this.tabellaGestionale, this.campoTabellaGestionale);
                DB.CampiTabella b1 = DB.CampiTabella.GetByCodiceNumCampo(this.codTabBase, this.CodCampoTabBase);
                string messaggio = "";
                int t;
                // If tipo is not a number, TryParse leaves t at 0, and 0 is what ConfrontaCampi
                // receives.
                int.TryParse(filtrogestionale.tipo, out t);

                // When the comparison fails, the returned reason gets both field names and both
                // table names in front of it. When it succeeds, messaggio keeps whatever
                // ConfrontaCampi put in it, and that text is still appended below, so the link
                // counts as valid only if that text is empty.
                if (Utility.ClsUtilityCompareCampi.ConfrontaCampi(b1.Tipo, b1.Lunghezza, filtrogestionale.descrizione, t, out messaggio) == false)
                {
                    DB.Tabelle tbl = DB.Tabelle.GetByPk(b1.CodTabella);
                    messaggio = " Il confronto tra  il campo " + b1.Nome + " della tabella " + tbl.Descrizione +
                        " di Business File  e il campo  " +
                        campoTabellaGestionale + " della tabella " + this.tabellaGestionale + " del gestionale : " + messaggio;
                }
                messaggioErrore += messaggio;
                return messaggioErrore; 
            }
            catch (Exception ex)
            {
                // The exception text is returned as the message, so ValidaDati treats any
                // exception as a validation failure.
                return ex.ToString(); 
                 
            }
        }


        /// <summary>
        /// True only for an empty message; any other text, including an exception's, is raised as a
        /// blocking error under this method's chiamante.
        /// </summary>
        public bool ValidaDati()
        {
            string nomeMetodo = "ValidaDati";
            string chiamante = Cls_Base.GetChiamante(NomeClasse, nomeMetodo);

            string messaggioErrore = ValidaDatiMessaggio(); 
            if (messaggioErrore == string.Empty) return true;

            ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, messaggioErrore, ClsStrutture.enumTipoErrore.Bloccante);

            return false;
        }
        #endregion

        #region Proprietà

        public string AziendaBusiness { set { aziendaBusiness = value; } get { return aziendaBusiness; } }
        public bool IsNew { set { isNew = value; } get { return isNew; } }
        public int? CodTabBase { set { codTabBase = value; } get { return codTabBase; } }

        public int? CodCampoTabBase { set { codCampoTabBase = value; } get { return codCampoTabBase; } }
        public string DescrCampoTabBase { set { descrCampoTabBase = value; } get { return descrCampoTabBase; } }

        public string CampoTabellaGestionale { set { campoTabellaGestionale = value; } get { return campoTabellaGestionale; } }
        public string TabellaGestionale { set { tabellaGestionale = value; } get { return tabellaGestionale; } }

        

        #endregion 
        #region Classi

        [Serializable]
        public class BUS_LinkCampiTabBaseCampiGestionale_Collection : List<ClsBUSLinkCampiTabBaseCampiGestionale>
        {
            int _totaleRighePerPaginazione = 0;

            public BUS_LinkCampiTabBaseCampiGestionale_Collection()
            { }

            public int TotaleRighePerPaginazione
            {
                set
                {
                    _totaleRighePerPaginazione = value;
                }
                get
                {
                    return _totaleRighePerPaginazione;
                }
            }
        }

        #endregion

        #region Funzioni di gestione database

        /// <summary>
        /// Static converter used by GetByPK and both GetAllCollection overloads. It copies only the
        /// five stored fields, so TabellaGestionale stays null until ValidaDatiMessaggio resolves
        /// it, and IsNew keeps its default of false.
        /// </summary>
        private static ClsBUSLinkCampiTabBaseCampiGestionale GetLinkCampiTabBaseTabGestionaleGestitiByDB(DB.BUS_LinkCampiTabBaseCampiGestionale tipoCampo)
        {
            string nomeMetodo = "GetLinkCampiTabBaseTabGestionaleGestitiByDB";
            string chiamante = Cls_Base.GetChiamante(NomeClasse, nomeMetodo);

            try
            {
                return new ClsBUSLinkCampiTabBaseCampiGestionale()
                {
                    AziendaBusiness = tipoCampo.AziendaBusiness,
                    CodTabBase = tipoCampo.CodTabBase,
                    CodCampoTabBase = tipoCampo.CodCampoTabBase,
                    descrCampoTabBase=tipoCampo.DescrCampoTabBase,
                    CampoTabellaGestionale=tipoCampo.CampoTabellaGestionale

                   
                    
                };
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
                return null;
            }
        }

        /// <summary>
        /// Builds the record from the same five values; TabellaGestionale and IsNew are not part of
        /// it. Insert, Update and Delete each call it, so they act on the values current at the
        /// moment of the call.
        /// </summary>
        private DB.BUS_LinkCampiTabBaseCampiGestionale ValorizzaRecordLinkCampoTabBaseTabGestionaleGestitiByDB()
        {
            string nomeMetodo = "ValorizzaRecordLinkCampoTabBaseTabGestionaleGestitiByDB";
            string chiamante = Cls_Base.GetChiamante(NomeClasse, nomeMetodo);

            try
            {
                DB.BUS_LinkCampiTabBaseCampiGestionale record = new DB.BUS_LinkCampiTabBaseCampiGestionale
                {
                    AziendaBusiness = AziendaBusiness,
                    CodCampoTabBase = CodCampoTabBase,
                    CodTabBase = CodTabBase,
                    DescrCampoTabBase=descrCampoTabBase,
                    CampoTabellaGestionale=CampoTabellaGestionale
                   
                };
                return record;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
                return null;
            }
        }



        /// <summary>
        /// Passes straight to the DB layer for the company and base table given, with no error
        /// handling of its own.
        /// </summary>
        public static bool AggiornaDescrizione(string AziendaBusiness, int CodTabBase)
        {
            return DB.BUS_LinkCampiTabBaseCampiGestionale.UpdateDescrizione(AziendaBusiness, CodTabBase);
        }

        /// <summary>
        /// Uses only its arguments, not this instance's values. A record whose conversion fails is
        /// added as a null element, while an exception while reading the list gives null for the
        /// whole result.
        /// </summary>
        public BUS_LinkCampiTabBaseCampiGestionale_Collection GetAllCollection(string AziendaBusiness, int CodTabBase)
        {
            string nomeMetodo = "GetAllCollection";
            string chiamante = Cls_Base.GetChiamante(NomeClasse, nomeMetodo);
            try
            {
                BUS_LinkCampiTabBaseCampiGestionale_Collection toret = new BUS_LinkCampiTabBaseCampiGestionale_Collection();
                List<DB.BUS_LinkCampiTabBaseCampiGestionale> tblCol = DB.BUS_LinkCampiTabBaseCampiGestionale.GetAllCollection(AziendaBusiness, CodTabBase);
                foreach (DB.BUS_LinkCampiTabBaseCampiGestionale l in tblCol)
                {
                    toret.Add(GetLinkCampiTabBaseTabGestionaleGestitiByDB(l));
                }
                return toret;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
                return null;
            }
        }

        public BUS_LinkCampiTabBaseCampiGestionale_Collection GetAllCollection()
        {
            string nomeMetodo = "GetAllCollection";
            string chiamante = Cls_Base.GetChiamante(NomeClasse, nomeMetodo);

            try
            {
                BUS_LinkCampiTabBaseCampiGestionale_Collection toret = new BUS_LinkCampiTabBaseCampiGestionale_Collection();
                List<DB.BUS_LinkCampiTabBaseCampiGestionale> tblCol = DB.BUS_LinkCampiTabBaseCampiGestionale.GetAllCollection();
                foreach (DB.BUS_LinkCampiTabBaseCampiGestionale l in tblCol)
                {
                    toret.Add(GetLinkCampiTabBaseTabGestionaleGestitiByDB(l));
                }
                return toret;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
                return null;
            }
        }

        /// <summary>
        /// Static lookup by the three-part key. A missing record gives null, the same value an
        /// error gives; the error is also reported with senderStatico.
        /// </summary>
        public static  ClsBUSLinkCampiTabBaseCampiGestionale GetByPK(object  par_AziendaBusiness, object par_CodTabBase, object par_CodCampoTabBase )
        {
            string nomeMetodo = "GetByPK";
            string chiamante = Cls_Base.GetChiamante(NomeClasse, nomeMetodo);

            try
            {
                DB.BUS_LinkCampiTabBaseCampiGestionale tipoDB = DB.BUS_LinkCampiTabBaseCampiGestionale.GetByPk(par_AziendaBusiness,par_CodTabBase,par_CodCampoTabBase);
                if (tipoDB != null)
                {
                    return GetLinkCampiTabBaseTabGestionaleGestitiByDB(tipoDB);
                }
                else
                {

                    return null;
                }
            }

            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
                return null;
            }
        }
        /// <summary>
        /// Returns the DB layer's result, or 0 after an exception. It does not call ValidaDati
        /// itself.
        /// </summary>
        public int Insert()
        {
            string nomeMetodo = "Insert";
            string chiamante = Cls_Base.GetChiamante(NomeClasse, nomeMetodo);

            try
            {
                return ValorizzaRecordLinkCampoTabBaseTabGestionaleGestitiByDB().Insert();
            }
            catch (Exception ex)
            {

                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
                return 0;
            }
        }

        public int Update()
        {
            string nomeMetodo = "Update";
            string chiamante = Cls_Base.GetChiamante(NomeClasse, nomeMetodo);

            try
            {
                return ValorizzaRecordLinkCampoTabBaseTabGestionaleGestitiByDB().Update();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
                return 0;
            }
        }

        /// <summary>
        /// Like Insert and Update, it works from the current key values, and none of the three
        /// changes IsNew.
        /// </summary>
        public int Delete()
        {
            string nomeMetodo = "Delete";
            string chiamante = Cls_Base.GetChiamante(NomeClasse, nomeMetodo);

            try
            {
                return ValorizzaRecordLinkCampoTabBaseTabGestionaleGestitiByDB().Delete();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
                return 0;
            }
        }
        #endregion
    }
}
