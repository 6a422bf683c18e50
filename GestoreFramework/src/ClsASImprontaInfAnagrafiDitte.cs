/*
 * Maps one company record of the AS_ImprontaInf_AnagrafiDitte table to and from an in-memory
 * object, and provides lookups, validation, insert, update, cascading delete and duplication for
 * it. Static lookups fetch DB rows and pass each one through GetDB, which builds an object flagged
 * as not new. Insert and Update first run Valida, which rejects bad input and fills defaults on
 * the object itself, then convert it back to a DB row with ValorizzaRecordByDB. Delete runs
 * ValidaDelete, removes dependent rows and then the record. Errors are reported through
 * ClsGestioneMessaggi rather than thrown, and callers see null, false or -1.
 */
#region UTILIZZI

using System;
using Utility;
using DB;
using GestoreMessaggi;
using GestoreFramework;

#endregion

namespace GestoreFramework
{
    /// <summary>
    /// Company record with four groups of data: holder, person responsible, transmitting
    /// intermediary and place of storage, plus key, description and new-record flag. Instance
    /// methods read and write this object's state; the static methods build new instances from DB
    /// rows.
    /// </summary>
    public class ClsASImprontaInfAnagrafiDitte : Cls_Base
    {
        #region CAMPI
        /// <summary>
        /// Sender object that the static methods and several catch blocks pass to GeneraErrore,
        /// since they have no instance sender of their own.
        /// </summary>
        public static object senderStatico;
        /// <summary>
        /// Class name given to Cls_Base.GetChiamante together with each method's name to build the
        /// caller label used in error messages.
        /// </summary>
        private const string NomeClasse = "ClsASImprontaInfAnagrafiDitte";

        /// <summary>
        /// String fields start as empty strings, so a freshly constructed object reads "" rather
        /// than null until a setter or GetDB assigns a value that may itself be null.
        /// </summary>
        private string _TitContab_CodFiscale = "";
        private string _TitContab_PartitaIva = "";
        private string _TitContab_TipoSoggetto = "";
        private string _TitContab_Cognome = "";
        private string _TitContab_Nome = "";
        private string _TitContab_Sesso = "";
        private string _TitContab_ComuneStatoNascita = "";
        private string _TitContab_Provincia = "";
        /// <summary>
        /// Nullable so that a missing date can be told apart from a real one; Valida fills it with
        /// 1 January 1900 only when the holder type is "F".
        /// </summary>
        private DateTime? _TitContab_DataNascita;
        private string _TitContab_Denominazione = "";
        private string _TitContab_DomFisc_ComuneStato = "";
        private string _TitContab_DomFisc_Provincia = "";
        private string _TitContab_DomFisc_FrazVia = "";
        private string _TitContab_DomFisc_NumCivico = "";
        private string _TitContab_DomFisc_Cap = "";
        /// <summary>
        /// Held as a bool here, but stored in the DB column as "S" for true and "N" for false;
        /// GetDB reads only an exact "S" as true.
        /// </summary>
        private bool _TitContab_FatturazioneElettronica;
        private string _RespConserv_CodFiscale = "";
        private string _RespConserv_TipoSoggetto = "";
        private string _RespConserv_Cognome = "";
        private string _RespConserv_Nome = "";
        private string _RespConserv_Sesso = "";
        private string _RespConserv_ComuneStatoNascita = "";
        private string _RespConserv_Provincia = "";
        private DateTime? _RespConserv_DataNascita;
        private string _RespConserv_Denominazione = "";
        private string _RespConserv_DomFisc_ComuneStato = "";
        private string _RespConserv_DomFisc_Provincia = "";
        private string _RespConserv_DomFisc_FrazVia = "";
        private string _RespConserv_DomFisc_NumCivico = "";
        private string _RespConserv_DomFisc_Cap = "";
        /// <summary>
        /// Held as a bool, stored in the DB as "I" for true and "N" for false; any DB value other
        /// than "I" loads as false.
        /// </summary>
        private bool _IntermediarioTrasm_Usato;
        private string _IntermediarioTrasm_CodFisc = "";
        private string _IntermediarioTrasm_NumIscrCaf = "";
        /// <summary>
        /// Has no initializer, so it is null on a new object. It is kept as a string but written to
        /// the DB as a short through Convert.ToInt16, and Valida sets it to "0" when empty so that
        /// conversion has a number to read.
        /// </summary>
        private string _IntermediarioTrasm_ImpegnoTrasm;
        private DateTime? _IntermediarioTrasm_DataImpegno;
        private string _LuogoCons_ComuneStato = "";
        private string _LuogoCons_Provincia = "";
        private string _LuogoCons_FrazVia = "";
        private string _LuogoCons_NumCivico = "";
        private string _LuogoCons_Cap = "";
        /// <summary>
        /// Key of the record. GetByPk, Delete, ValidaDelete and Duplica all look up related data
        /// with this value.
        /// </summary>
        private string _Codice = "";
        private string _Descrizione = "";
        private string _DatiTrasm_SoggettoObbTrasm = "";


        /// <summary>
        /// True on construction and on Clone, false only after GetDB loads a row. Valida runs the
        /// missing-code and duplicate-code checks only while this is true.
        /// </summary>
        private bool _IsNew = true;

        #endregion

        #region COSTRUTTORI

        /// <summary>
        /// Builds an empty object with IsNew true; GetDB, Clone and callers use it before filling
        /// the properties.
        /// </summary>
        public ClsASImprontaInfAnagrafiDitte()
        {

        }

        /// <summary>
        /// Passes the sender on to Cls_Base, which the instance methods report errors against.
        /// </summary>
        public ClsASImprontaInfAnagrafiDitte(object sender)
            : base(sender)
        {

        }
        #endregion

        #region METODI

        //metodo GetByPk
        //metodo GetDB
        //metodo Insert
        //metodo Update
        //metodo Delete
        //metodo Valida


        #region PROPRIETA'

        #region TITOLARE CONTABILE
        public string TitContab_CodFiscale
        {
            get { return _TitContab_CodFiscale; }
            set
            {
                _TitContab_CodFiscale = value;
            }
        }

        public string TitContab_PartitaIva
        {
            get { return _TitContab_PartitaIva; }
            set
            {
                _TitContab_PartitaIva = value;
            }
        }

        public string TitContab_TipoSoggetto
        {
            get { return _TitContab_TipoSoggetto; }
            set
            {
                _TitContab_TipoSoggetto = value;
            }
        }

        public string TitContab_Cognome
        {
            get { return _TitContab_Cognome; }
            set
            {
                _TitContab_Cognome = value;
            }
        }

        public string TitContab_Nome
        {
            get { return _TitContab_Nome; }
            set
            {
                _TitContab_Nome = value;
            }
        }

        public string TitContab_Sesso
        {
            get { return _TitContab_Sesso; }
            set
            {
                _TitContab_Sesso = value;
            }
        }

        public string TitContab_ComuneStatoNascita
        {
            get { return _TitContab_ComuneStatoNascita; }
            set
            {
                _TitContab_ComuneStatoNascita = value;
            }
        }

        public string TitContab_Provincia
        {
            get { return _TitContab_Provincia; }
            set
            {
                _TitContab_Provincia = value;
            }
        }

        public DateTime? TitContab_DataNascita
        {
            get { return _TitContab_DataNascita; }
            set
            {
                _TitContab_DataNascita = value;
            }
        }

        /// <summary>
        /// String view of the same field as TitContab_DataNascita, so setting either property
        /// changes both. The getter formats through TnetConvert.ToDataString and the setter stores
        /// the result of TnetConvert.ToDatetimeOrNull.
        /// </summary>
        public string TitContab_DataNascita_Str
        {
            get { return TnetConvert.ToDataString(_TitContab_DataNascita); }
            set { _TitContab_DataNascita = TnetConvert.ToDatetimeOrNull(value); }
        }

        public string TitContab_Denominazione
        {
            get { return _TitContab_Denominazione; }
            set
            {
                _TitContab_Denominazione = value;
            }
        }

        public string TitContab_DomFisc_ComuneStato
        {
            get { return _TitContab_DomFisc_ComuneStato; }
            set
            {
                _TitContab_DomFisc_ComuneStato = value;
            }
        }

        public string TitContab_DomFisc_Provincia
        {
            get { return _TitContab_DomFisc_Provincia; }
            set
            {
                _TitContab_DomFisc_Provincia = value;
            }
        }

        public string TitContab_DomFisc_FrazVia
        {
            get { return _TitContab_DomFisc_FrazVia; }
            set
            {
                _TitContab_DomFisc_FrazVia = value;
            }
        }

        public string TitContab_DomFisc_NumCivico
        {
            get { return _TitContab_DomFisc_NumCivico; }
            set
            {
                _TitContab_DomFisc_NumCivico = value;
            }
        }

        public string TitContab_DomFisc_Cap
        {
            get { return _TitContab_DomFisc_Cap; }
            set
            {
                _TitContab_DomFisc_Cap = value;
            }
        }

        /// <summary>
        /// Saved as "S" or "N" by ValorizzaRecordByDB; see the backing field for the load rule.
        /// </summary>
        public bool TitContab_FatturazioneElettronica
        {
            get { return _TitContab_FatturazioneElettronica; }
            set
            {
                _TitContab_FatturazioneElettronica = value;
            }
        }
        #endregion

        #region RESPONSABILE CONSERVAZIONE
        public string RespConserv_CodFiscale
        {
            get { return _RespConserv_CodFiscale; }
            set
            {
                _RespConserv_CodFiscale = value;
            }
        }

        public string RespConserv_TipoSoggetto
        {
            get { return _RespConserv_TipoSoggetto; }
            set
            {
                _RespConserv_TipoSoggetto = value;
            }
        }

        public string RespConserv_Cognome
        {
            get { return _RespConserv_Cognome; }
            set
            {
                _RespConserv_Cognome = value;
            }
        }

        public string RespConserv_Nome
        {
            get { return _RespConserv_Nome; }
            set
            {
                _RespConserv_Nome = value;
            }
        }

        public string RespConserv_Sesso
        {
            get { return _RespConserv_Sesso; }
            set
            {
                _RespConserv_Sesso = value;
            }
        }

        public string RespConserv_ComuneStatoNascita
        {
            get { return _RespConserv_ComuneStatoNascita; }
            set
            {
                _RespConserv_ComuneStatoNascita = value;
            }
        }

        public string RespConserv_Provincia
        {
            get { return _RespConserv_Provincia; }
            set
            {
                _RespConserv_Provincia = value;
            }
        }

        public DateTime? RespConserv_DataNascita
        {
            get { return _RespConserv_DataNascita; }
            set
            {
                _RespConserv_DataNascita = value;
            }
        }

        /// <summary>
        /// String view of the RespConserv_DataNascita field, converted with the same TnetConvert
        /// pair as the holder's date; both properties share one field.
        /// </summary>
        public string RespConserv_DataNascita_Str
        {
            get { return TnetConvert.ToDataString(_RespConserv_DataNascita); }
            set { _RespConserv_DataNascita = TnetConvert.ToDatetimeOrNull(value); }
        }

        public string RespConserv_Denominazione
        {
            get { return _RespConserv_Denominazione; }
            set
            {
                _RespConserv_Denominazione = value;
            }
        }

        public string RespConserv_DomFisc_ComuneStato
        {
            get { return _RespConserv_DomFisc_ComuneStato; }
            set
            {
                _RespConserv_DomFisc_ComuneStato = value;
            }
        }

        public string RespConserv_DomFisc_Provincia
        {
            get { return _RespConserv_DomFisc_Provincia; }
            set
            {
                _RespConserv_DomFisc_Provincia = value;
            }
        }

        public string RespConserv_DomFisc_FrazVia
        {
            get { return _RespConserv_DomFisc_FrazVia; }
            set
            {
                _RespConserv_DomFisc_FrazVia = value;
            }
        }

        public string RespConserv_DomFisc_NumCivico
        {
            get { return _RespConserv_DomFisc_NumCivico; }
            set
            {
                _RespConserv_DomFisc_NumCivico = value;
            }
        }

        public string RespConserv_DomFisc_Cap
        {
            get { return _RespConserv_DomFisc_Cap; }
            set
            {
                _RespConserv_DomFisc_Cap = value;
            }
        }

        #endregion

        #region INTERMEDIARIO TRASMITTENTE
        /// <summary>
        /// Decides whether Valida applies the intermediary defaults; saved as "I" or "N".
        /// </summary>
        public bool IntermediarioTrasm_Usato
        {
            get { return _IntermediarioTrasm_Usato; }
            set
            {
                _IntermediarioTrasm_Usato = value;
            }
        }

        public string IntermediarioTrasm_CodFisc
        {
            get { return _IntermediarioTrasm_CodFisc; }
            set
            {
                _IntermediarioTrasm_CodFisc = value;
            }
        }

        public string IntermediarioTrasm_NumIscrCaf
        {
            get { return _IntermediarioTrasm_NumIscrCaf; }
            set
            {
                _IntermediarioTrasm_NumIscrCaf = value;
            }
        }

        /// <summary>
        /// Numeric value carried as a string. GetDB fills it with ToString of the DB value, and
        /// ValorizzaRecordByDB converts it back with Convert.ToInt16, so a value of 2 goes out as
        /// "2" and comes back as 2.
        /// </summary>
        public string IntermediarioTrasm_ImpegnoTrasm
        {
            get { return _IntermediarioTrasm_ImpegnoTrasm; }
            set
            {
                _IntermediarioTrasm_ImpegnoTrasm = value;
            }
        }

        public DateTime? IntermediarioTrasm_DataImpegno
        {
            get { return _IntermediarioTrasm_DataImpegno; }
            set
            {
                _IntermediarioTrasm_DataImpegno = value;
            }
        }

        /// <summary>
        /// String view of IntermediarioTrasm_DataImpegno that shares its field and uses the same
        /// TnetConvert conversions as the other date strings.
        /// </summary>
        public string IntermediarioTrasm_DataImpegno_Str
        {
            get { return TnetConvert.ToDataString(_IntermediarioTrasm_DataImpegno); }
            set { _IntermediarioTrasm_DataImpegno = TnetConvert.ToDatetimeOrNull(value); }
        }

        #endregion

        #region LUOGO CONSERVAZIONE
        public string LuogoCons_ComuneStato
        {
            get { return _LuogoCons_ComuneStato; }
            set
            {
                _LuogoCons_ComuneStato = value;
            }
        }

        public string LuogoCons_Provincia
        {
            get { return _LuogoCons_Provincia; }
            set
            {
                _LuogoCons_Provincia = value;
            }
        }

        public string LuogoCons_FrazVia
        {
            get { return _LuogoCons_FrazVia; }
            set
            {
                _LuogoCons_FrazVia = value;
            }
        }

        public string LuogoCons_NumCivico
        {
            get { return _LuogoCons_NumCivico; }
            set
            {
                _LuogoCons_NumCivico = value;
            }
        }

        public string LuogoCons_Cap
        {
            get { return _LuogoCons_Cap; }
            set
            {
                _LuogoCons_Cap = value;
            }
        }



        #endregion

        /// <summary>
        /// Key of the record; changing it on a loaded object makes Update and Delete target the row
        /// with the new key.
        /// </summary>
        public string Codice
        {
            get { return _Codice; }
            set
            {
                _Codice = value;
            }
        }

        public string Descrizione
        {
            get { return _Descrizione; }
            set
            {
                _Descrizione = value;
            }
        }

        /// <summary>
        /// Copied as-is between object and DB row; no method here validates or defaults it.
        /// </summary>
        public string DatiTrasm_SoggettoObbTrasm
        {
            get { return _DatiTrasm_SoggettoObbTrasm; }
            set
            {
                _DatiTrasm_SoggettoObbTrasm = value;
            }
        }

        /// <summary>
        /// Callers can set this to control which checks Valida applies. An object built with new
        /// keeps true, so calling Update on it fails the duplicate check when its code already
        /// exists.
        /// </summary>
        public bool IsNew
        {
            get { return _IsNew; }
            set
            {
                _IsNew = value;
            }
        }
        #endregion

        #region DATABASE


        /// <summary>
        /// Copies the PEC and mail settings of the origin company's ClsFE_Parametri onto the
        /// destination company, creating the destination parameters if they are missing. Both
        /// company records and the origin parameters must exist, otherwise a message is appended to
        /// err and false is returned. Messages go only into err, not through GeneraErrore, and an
        /// exception's message is appended the same way.
        /// </summary>
        public static bool DuplicaDatiPec(string codiceOrigine, string codiceDest, out string err)
        {
            string NomeFunzione = "GetDB";
            string chiamante = Cls_Base.GetChiamante(NomeClasse, NomeFunzione);
            // err starts empty, so it holds only the message of the first failed check or the
            // exception text.
            err = "";
            try
            {
                ClsASImprontaInfAnagrafiDitte OldCaf = ClsASImprontaInfAnagrafiDitte.GetByPk(codiceOrigine);
                if (OldCaf == null)
                {
                    err += "Ditta origine non trovata.";
                    return false;
                }

                // The parameters are looked up by the company code itself, so one ClsFE_Parametri
                // record belongs to each company code.
                ClsFE_Parametri OldSdi = ClsFE_Parametri.GetByPk(codiceOrigine);
                if (OldSdi == null)
                {
                    err += "Parametri PEC Ditta origine non trovati.";
                    return false;
                }


                ClsASImprontaInfAnagrafiDitte NewCafDest = ClsASImprontaInfAnagrafiDitte.GetByPk(codiceDest);
                if (NewCafDest == null)
                {
                    err += "Ditta destinazione: '" + codiceDest + " non trovata.";
                    return false;
                }

                // A destination without parameters gets a new object, marked IsNew and linked to
                // the destination code, so the copied settings end up in an insert rather than an
                // update.
                ClsFE_Parametri NewSdiDest = ClsFE_Parametri.GetByPk(codiceDest);
                if (NewSdiDest == null)
                {
                    NewSdiDest = new ClsFE_Parametri();
                    NewSdiDest.IsNew = true;
                    NewSdiDest.DittaImprontaInf = NewCafDest.Codice;
                }

                // Only these twelve connection and mailbox settings are copied; anything else
                // already in an existing destination record stays as it was.
                NewSdiDest.indirizzoPecSdi = OldSdi.indirizzoPecSdi;
                NewSdiDest.userNamePec = OldSdi.userNamePec;
                NewSdiDest.passwordPec = OldSdi.passwordPec;
                NewSdiDest.portaPec = OldSdi.portaPec;
                NewSdiDest.smtpServer = OldSdi.smtpServer;
                NewSdiDest.indirizzoMittente = OldSdi.indirizzoMittente;
                NewSdiDest.maxDimInBytes = OldSdi.maxDimInBytes;
                NewSdiDest.imapAddress = OldSdi.imapAddress;
                NewSdiDest.imapPort = OldSdi.imapPort;
                NewSdiDest.mailbox = OldSdi.mailbox;
                NewSdiDest.nomeXMLAllegatoCertificazione = OldSdi.nomeXMLAllegatoCertificazione;
                NewSdiDest.ProtSMTP = OldSdi.ProtSMTP;

                // IsNew is true only for the object created above; an existing destination record
                // is updated in place.
                if (NewSdiDest.IsNew)
                    return NewSdiDest.Insert();

                return NewSdiDest.Update();
            }
            catch (Exception Err)
            {
                err += Err.Message;
                return false;
            }
        }


        /// <summary>
        /// Builds an object from one DB row by copying every column and turning the "S" and "I"
        /// flag columns into bools. The result is marked IsNew false so later saves skip the
        /// new-record checks. If anything throws, the error is logged as critical and null is
        /// returned, so list methods can receive a null element.
        /// </summary>
        private static ClsASImprontaInfAnagrafiDitte GetDB(DB.AS_ImprontaInf_AnagrafiDitte db)
        {
            string NomeFunzione = "GetDB";
            string chiamante = Cls_Base.GetChiamante(NomeClasse, NomeFunzione);

            try
            {
                ClsASImprontaInfAnagrafiDitte cls = new ClsASImprontaInfAnagrafiDitte();

                cls.TitContab_CodFiscale = db.TitContab_CodFiscale;
                cls.TitContab_PartitaIva = db.TitContab_PartitaIva;
                cls.TitContab_TipoSoggetto = db.TitContab_TipoSoggetto;
                cls.TitContab_Cognome = db.TitContab_Cognome;
                cls.TitContab_Nome = db.TitContab_Nome;
                cls.TitContab_Sesso = db.TitContab_Sesso;
                cls.TitContab_ComuneStatoNascita = db.TitContab_ComuneStatoNascita;
                cls.TitContab_Provincia = db.TitContab_Provincia;
                cls.TitContab_DataNascita = db.TitContab_DataNascita;
                cls.TitContab_Denominazione = db.TitContab_Denominazione;
                cls.TitContab_DomFisc_ComuneStato = db.TitContab_DomFisc_ComuneStato;
                cls.TitContab_DomFisc_Provincia = db.TitContab_DomFisc_Provincia;
                cls.TitContab_DomFisc_FrazVia = db.TitContab_DomFisc_FrazVia;
                cls.TitContab_DomFisc_NumCivico = db.TitContab_DomFisc_NumCivico;
                cls.TitContab_DomFisc_Cap = db.TitContab_DomFisc_Cap;
                // Only an exact "S" gives true; "N", null or any other text gives false.
                cls.TitContab_FatturazioneElettronica = (db.TitContab_FatturazioneElettronica == "S" ? true : false);
                cls.RespConserv_CodFiscale = db.RespConserv_CodFiscale;
                cls.RespConserv_TipoSoggetto = db.RespConserv_TipoSoggetto;
                cls.RespConserv_Cognome = db.RespConserv_Cognome;
                cls.RespConserv_Nome = db.RespConserv_Nome;
                cls.RespConserv_Sesso = db.RespConserv_Sesso;
                cls.RespConserv_ComuneStatoNascita = db.RespConserv_ComuneStatoNascita;
                cls.RespConserv_Provincia = db.RespConserv_Provincia;
                cls.RespConserv_DataNascita = db.RespConserv_DataNascita;
                cls.RespConserv_Denominazione = db.RespConserv_Denominazione;
                cls.RespConserv_DomFisc_ComuneStato = db.RespConserv_DomFisc_ComuneStato;
                cls.RespConserv_DomFisc_Provincia = db.RespConserv_DomFisc_Provincia;
                cls.RespConserv_DomFisc_FrazVia = db.RespConserv_DomFisc_FrazVia;
                cls.RespConserv_DomFisc_NumCivico = db.RespConserv_DomFisc_NumCivico;
                cls.RespConserv_DomFisc_Cap = db.RespConserv_DomFisc_Cap;
                // Only an exact "I" gives true; other values give false.
                cls.IntermediarioTrasm_Usato = (db.IntermediarioTrasm_Usato == "I" ? true : false);
                cls.IntermediarioTrasm_CodFisc = db.IntermediarioTrasm_CodFisc;
                cls.IntermediarioTrasm_NumIscrCaf = db.IntermediarioTrasm_NumIscrCaf;
                // A DB value of 1 becomes "1"; ValorizzaRecordByDB reverses this with
                // Convert.ToInt16.
                cls.IntermediarioTrasm_ImpegnoTrasm = db.IntermediarioTrasm_ImpegnoTrasm.ToString();
                cls.IntermediarioTrasm_DataImpegno = db.IntermediarioTrasm_DataImpegno;
                cls.LuogoCons_ComuneStato = db.LuogoCons_ComuneStato;
                cls.LuogoCons_Provincia = db.LuogoCons_Provincia;
                cls.LuogoCons_FrazVia = db.LuogoCons_FrazVia;
                cls.LuogoCons_NumCivico = db.LuogoCons_NumCivico;
                cls.LuogoCons_Cap = db.LuogoCons_Cap;
                cls.Codice = db.Codice;
                cls.Descrizione = db.Descrizione;
                cls.DatiTrasm_SoggettoObbTrasm = db.DatiTrasm_SoggettoObbTrasm;
                // Marks the object as loaded so Valida does not reject its own existing code as a
                // duplicate.
                cls.IsNew = false;

                return cls;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.CRITIC);
                return null;
            }
        }

        /// <summary>
        /// Inverse of GetDB: builds a new DB row object from this instance so Insert, Update and
        /// Delete can run on it. The bools go back to "S"/"N" and "I"/"N" and the intermediary
        /// value is converted to a short. On an exception the error is logged and null is returned,
        /// and the Insert, Update or Delete called on that null then throws inside its own try and
        /// returns -1.
        /// </summary>
        private DB.AS_ImprontaInf_AnagrafiDitte ValorizzaRecordByDB()
        {
            string NomeFunzione = "ValorizzaRecordByDB";
            string chiamante = Cls_Base.GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                DB.AS_ImprontaInf_AnagrafiDitte cls = new AS_ImprontaInf_AnagrafiDitte();

                cls.TitContab_CodFiscale = this.TitContab_CodFiscale;
                cls.TitContab_PartitaIva = this.TitContab_PartitaIva;
                cls.TitContab_TipoSoggetto = this.TitContab_TipoSoggetto;
                cls.TitContab_Cognome = this.TitContab_Cognome;
                cls.TitContab_Nome = this.TitContab_Nome;
                cls.TitContab_Sesso = this.TitContab_Sesso;
                cls.TitContab_ComuneStatoNascita = this.TitContab_ComuneStatoNascita;
                cls.TitContab_Provincia = this.TitContab_Provincia;
                cls.TitContab_DataNascita = this.TitContab_DataNascita;
                cls.TitContab_Denominazione = this.TitContab_Denominazione;
                cls.TitContab_DomFisc_ComuneStato = this.TitContab_DomFisc_ComuneStato;
                cls.TitContab_DomFisc_Provincia = this.TitContab_DomFisc_Provincia;
                cls.TitContab_DomFisc_FrazVia = this.TitContab_DomFisc_FrazVia;
                cls.TitContab_DomFisc_NumCivico = this.TitContab_DomFisc_NumCivico;
                cls.TitContab_DomFisc_Cap = this.TitContab_DomFisc_Cap;
                // Writes the flag in the same "S"/"N" form that GetDB reads.
                cls.TitContab_FatturazioneElettronica = this.TitContab_FatturazioneElettronica ? "S" : "N";
                cls.RespConserv_CodFiscale = this.RespConserv_CodFiscale;
                cls.RespConserv_TipoSoggetto = this.RespConserv_TipoSoggetto;
                cls.RespConserv_Cognome = this.RespConserv_Cognome;
                cls.RespConserv_Nome = this.RespConserv_Nome;
                cls.RespConserv_Sesso = this.RespConserv_Sesso;
                cls.RespConserv_ComuneStatoNascita = this.RespConserv_ComuneStatoNascita;
                cls.RespConserv_Provincia = this.RespConserv_Provincia;
                cls.RespConserv_DataNascita = this.RespConserv_DataNascita;
                cls.RespConserv_Denominazione = this.RespConserv_Denominazione;
                cls.RespConserv_DomFisc_ComuneStato = this.RespConserv_DomFisc_ComuneStato;
                cls.RespConserv_DomFisc_Provincia = this.RespConserv_DomFisc_Provincia;
                cls.RespConserv_DomFisc_FrazVia = this.RespConserv_DomFisc_FrazVia;
                cls.RespConserv_DomFisc_NumCivico = this.RespConserv_DomFisc_NumCivico;
                cls.RespConserv_DomFisc_Cap = this.RespConserv_DomFisc_Cap;
                // Writes "I" or "N", matching the test in GetDB.
                cls.IntermediarioTrasm_Usato = (this.IntermediarioTrasm_Usato ? "I" : "N");
                cls.IntermediarioTrasm_CodFisc = this.IntermediarioTrasm_CodFisc;
                cls.IntermediarioTrasm_NumIscrCaf = this.IntermediarioTrasm_NumIscrCaf;
                // Convert.ToInt16 gives 0 for a null string and throws for text that is not a
                // number in the short range. After Valida the value is at least "0".
                cls.IntermediarioTrasm_ImpegnoTrasm = Convert.ToInt16(this.IntermediarioTrasm_ImpegnoTrasm);
                cls.IntermediarioTrasm_DataImpegno = this.IntermediarioTrasm_DataImpegno;
                cls.LuogoCons_ComuneStato = this.LuogoCons_ComuneStato;
                cls.LuogoCons_Provincia = this.LuogoCons_Provincia;
                cls.LuogoCons_FrazVia = this.LuogoCons_FrazVia;
                cls.LuogoCons_NumCivico = this.LuogoCons_NumCivico;
                cls.LuogoCons_Cap = this.LuogoCons_Cap;
                cls.Codice = this.Codice;
                cls.Descrizione = this.Descrizione;
                cls.DatiTrasm_SoggettoObbTrasm = this.DatiTrasm_SoggettoObbTrasm;

                return cls;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.CRITIC);
                return null;
            }
        }


        /// <summary>
        /// Returns true when no stored record other than the one with this code uses the
        /// description. Example: "Alfa" stored under code "A" gives false when checking code "B"
        /// with "Alfa", and true when checking "A" itself. On an exception it logs a critical error
        /// and returns false, so Valida then also reports the description as already used.
        /// </summary>
        public static bool chekUnicitaDescrizione(object Codice, object Descrizione)
        {
            string NomeFunzione = "chekUnicitaDescrizione";
            string chiamante = Cls_Base.GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                DB.AS_ImprontaInf_AnagrafiDitte_Collection coll = DB.AS_ImprontaInf_AnagrafiDitte.GetByDescrizione(Descrizione);
                if (coll != null)
                {
                    foreach (DB.AS_ImprontaInf_AnagrafiDitte db1 in coll)
                    {
                        // The comparison is by text, so a code with extra spaces counts as a
                        // different record.
                        if (db1.Codice != Codice.ToString())
                        {
                            return false;
                        }
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.CRITIC);
                return false;
            }
        }

        /// <summary>
        /// Uses the current company code held by ClsFramework as the value to look up.
        /// </summary>
        public static ClsASImprontaInfAnagrafiDitte GetByPreferitoAssociato()
        {
            return GetByPreferitoAssociato(ClsFramework.CodiceDitta);
        }
        /// <summary>
        /// Loads the record that the DB layer returns for the given code, or null when the DB layer
        /// finds none or an exception is logged.
        /// </summary>
        public static ClsASImprontaInfAnagrafiDitte GetByPreferitoAssociato(string dittaBus)
        {
            string NomeFunzione = "GetByPreferitoAssociato";
            string chiamante = Cls_Base.GetChiamante(NomeClasse, NomeFunzione);

            try
            {
                DB.AS_ImprontaInf_AnagrafiDitte db = DB.AS_ImprontaInf_AnagrafiDitte.GetByPreferitoAssociato(dittaBus);

                if (db != null)
                    return GetDB(db);
                return null;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.CRITIC);
                return null;
            }
        }

        /// <summary>
        /// Main lookup by key, also used by Valida to detect an existing code and by
        /// DuplicaDatiPec. It returns null both when no row exists and after a logged exception, so
        /// callers cannot tell the two apart.
        /// </summary>
        public static ClsASImprontaInfAnagrafiDitte GetByPk(object Codice)
        {
            string NomeFunzione = "GetByPK";
            string chiamante = Cls_Base.GetChiamante(NomeClasse, NomeFunzione);

            try
            {
                DB.AS_ImprontaInf_AnagrafiDitte db = DB.AS_ImprontaInf_AnagrafiDitte.GetByPk(Codice);

                if (db != null)
                    return GetDB(db);
                return null;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.CRITIC);
                return null;
            }
        }

        /// <summary>
        /// Looks up by description and puts the first match, or null, into AnagrafiDitta. The
        /// return value says only whether the lookup ran without an exception; true with a null
        /// result means no match.
        /// </summary>
        public static bool GetByDescrizione(string Descrizione, ref ClsASImprontaInfAnagrafiDitte AnagrafiDitta)
        {
            string NomeFunzione = "GetByDescrizione";
            string chiamante = Cls_Base.GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                DB.AS_ImprontaInf_AnagrafiDitte_Collection coll = DB.AS_ImprontaInf_AnagrafiDitte.GetByDescrizione(Descrizione);
                // Cleared first so the caller never keeps an earlier object when no match is
                // found.
                AnagrafiDitta = null;
                if (coll != null)
                {
                    if (coll.Count > 0)
                    {
                        // Only the first row is used even if several share the description, which
                        // Valida's uniqueness check normally prevents.
                        AnagrafiDitta = GetDB(coll[0]);
                    }
                }
                else
                    AnagrafiDitta = null;
                return true;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.CRITIC);
                return false;
            }
        }


        /// <summary>
        /// Returns the first record whose holder tax code matches, or null when none matches or an
        /// exception is logged; further matches are ignored.
        /// </summary>
        public static ClsASImprontaInfAnagrafiDitte GetByTitContab_CodFiscale(string TitContab_CodFiscale)
        {
            string NomeFunzione = "GetByDescrizione";
            string chiamante = Cls_Base.GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                DB.AS_ImprontaInf_AnagrafiDitte_Collection coll = DB.AS_ImprontaInf_AnagrafiDitte.GetByTitContab_CodFiscale(TitContab_CodFiscale);
                if (coll != null)
                {
                    if (coll.Count > 0)
                    {
                        return GetDB(coll[0]);
                    }
                }
                return null;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.CRITIC);
                return null;
            }
        }


        /// <summary>
        /// Validates and then inserts this object as a new row. It returns -1 when validation fails
        /// or an exception is logged; otherwise it returns what the DB row's Insert returns. Valida
        /// may change blank fields on this instance before the insert.
        /// </summary>
        public int Insert()
        {
            string NomeFunzione = "Insert";
            string chiamante = Cls_Base.GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                // Valida has already reported its own message, so -1 is returned here without a
                // second error.
                if (!Valida())
                    return -1;

                return ValorizzaRecordByDB().Insert();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.CRITIC);
                return -1;
            }
        }

        /// <summary>
        /// Same flow as Insert but calls the DB row's Update. With IsNew still true, Valida rejects
        /// an existing code, so only loaded objects or ones with IsNew set to false can be updated.
        /// </summary>
        public int Update()
        {
            string NomeFunzione = "Update";
            string chiamante = Cls_Base.GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                if (!Valida())
                    return -1;

                return ValorizzaRecordByDB().Update();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.CRITIC);
                return -1;
            }
        }

        /// <summary>
        /// Deletes the record and the rows that depend on it, after ValidaDelete confirms no lot or
        /// e-invoice uses the code. Delegates, e-invoicing parameters and linked company rows go
        /// first and the company record last. Each is looked up by Codice. A refused delete or an
        /// exception returns -1, and deletions finished before an exception are not undone here.
        /// </summary>
        public int Delete()
        {
            string NomeFunzione = "Delete";
            string chiamante = Cls_Base.GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                if (ValidaDelete())
                {
                    //delego non necessaria
                    ClsASImprontaInfDitteDelegati_Collection DelegatiColl = ClsASImprontaInfDitteDelegati.GetByCodiceDittaAS(Codice);
                    if (DelegatiColl != null)
                    {
                        foreach (ClsASImprontaInfDitteDelegati delegato in DelegatiColl)
                        {
                            // Each delegate is deleted on its own; the results of these calls are
                            // not checked.
                            delegato.Delete();
                        }
                    }

                    //parametri fatt elettronica, non necessaria
                    FE_Parametri FatElettronicaPar = FE_Parametri.GetByPk(Codice);
                    // This uses the DB-level FE_Parametri type directly, unlike DuplicaDatiPec and
                    // Duplica, which use ClsFE_Parametri.
                    if (FatElettronicaPar != null)
                        FatElettronicaPar.Delete();

                    //ditta associate non necessaria
                    DB.AS_ImprontaInf_DitteBFDitteImpronta_Collection DitteAssociateColl = DB.AS_ImprontaInf_DitteBFDitteImpronta.GetBypar_CodiceAnagrafeDittaImprInf(Codice);
                    // Rows that link other companies to this company's code are removed one by one
                    // before the main record.
                    if (DitteAssociateColl != null)
                        foreach (DB.AS_ImprontaInf_DitteBFDitteImpronta ditta in DitteAssociateColl)
                        {
                            ditta.Delete();
                        }

                    // The company row is deleted last, after its dependents, and the result of
                    // that call is the method's result.
                    return ValorizzaRecordByDB().Delete();
                }
                else
                    return -1;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.CRITIC);
                return -1;
            }
        }
        #endregion

        /// <summary>
        /// Checks the rules that must hold before saving and fills defaults for blank fields on
        /// this instance, so calling it changes the object. New records need a code that does not
        /// exist yet. Every record needs a description that no other code uses. A failed rule is
        /// reported as INFO and gives false, and an exception is logged as critical and also gives
        /// false.
        /// </summary>
        public bool Valida()
        {
            string NomeFunzione = "Valida";
            string chiamante = Cls_Base.GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                #region generale Valida
                if (IsNew == true)
                {
                    if (string.IsNullOrEmpty(Codice))
                    {
                        ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, "Inserire il codice ditta.", Utility.ClsStrutture.enumTipoErrore.INFO);
                        return false;
                    }

                    // The existing-code check trims the code, but the saved value is not trimmed,
                    // so " A" is refused when "A" exists.
                    if (GetByPk(Codice.Trim()) != null)
                    {
                        ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, "La ditta è già esistente.", Utility.ClsStrutture.enumTipoErrore.INFO);
                        return false;
                    }
                }

                // Checked after the code checks, so a new record with both errors reports only the
                // code error.
                if (string.IsNullOrEmpty(Descrizione))
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, "La descrizione  non è valorizzata.", Utility.ClsStrutture.enumTipoErrore.INFO);
                    return false;
                }

                if (!chekUnicitaDescrizione(Codice, Descrizione))
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, "La descrizione  è già stata utilizzata.", Utility.ClsStrutture.enumTipoErrore.INFO);
                    return false;
                }
                #endregion

                #region TITOLARE CONTABILITà

                // Tax code and VAT number default to a single space rather than an empty string; a
                // null value becomes " ".
                if (string.IsNullOrEmpty(TitContab_CodFiscale))
                    TitContab_CodFiscale = " ";

                if (string.IsNullOrEmpty(TitContab_PartitaIva))
                    TitContab_PartitaIva = " ";

                // For holder type "F" the personal fields get defaults and a missing birth date
                // becomes 1 January 1900; for any other type only the company name is defaulted.
                // Apart from the single space given to Cognome, these assignments turn null into
                // "" and leave "" as it is.
                if (TitContab_TipoSoggetto == "F")
                {
                    if (string.IsNullOrEmpty(TitContab_Cognome))
                        TitContab_Cognome = " ";

                    if (string.IsNullOrEmpty(TitContab_Nome))
                        TitContab_Nome = "";

                    if (string.IsNullOrEmpty(TitContab_ComuneStatoNascita))
                        TitContab_ComuneStatoNascita = "";

                    if (string.IsNullOrEmpty(TitContab_Provincia))
                        TitContab_Provincia = "";

                    if (TitContab_DataNascita == null)
                        TitContab_DataNascita = new DateTime(1900, 1, 1);
                }
                else
                {
                    if (string.IsNullOrEmpty(TitContab_Denominazione))
                        TitContab_Denominazione = "";
                }


                // The address fields get defaults whatever the holder type is.
                if (string.IsNullOrEmpty(TitContab_DomFisc_ComuneStato))
                    TitContab_DomFisc_ComuneStato = "";

                if (string.IsNullOrEmpty(TitContab_DomFisc_Provincia))
                    TitContab_DomFisc_Provincia = "";

                if (string.IsNullOrEmpty(TitContab_DomFisc_FrazVia))
                    TitContab_DomFisc_FrazVia = "";

                if (string.IsNullOrEmpty(TitContab_DomFisc_NumCivico))
                    TitContab_DomFisc_NumCivico = "";

                if (string.IsNullOrEmpty(TitContab_DomFisc_Cap))
                    TitContab_DomFisc_Cap = "";
                #endregion

                #region RESPONSABILE CONSERVAZIONE
                if (string.IsNullOrEmpty(RespConserv_CodFiscale))
                    RespConserv_CodFiscale = "";

                // Same split as for the holder: personal fields for type "F", company name
                // otherwise, each null string becoming "".
                if (RespConserv_TipoSoggetto == "F")
                { 
                    if (string.IsNullOrEmpty(RespConserv_Cognome))
                        RespConserv_Cognome = "";

                    if (string.IsNullOrEmpty(RespConserv_Nome))
                        RespConserv_Nome = "";

                    if (string.IsNullOrEmpty(RespConserv_ComuneStatoNascita))
                        RespConserv_ComuneStatoNascita = "";

                    if (string.IsNullOrEmpty(RespConserv_Provincia))
                        RespConserv_Provincia = "";

                    if (RespConserv_DataNascita == null)
                        RespConserv_DataNascita = new DateTime(1900, 1, 1);
                }
                else
                {
                    if (string.IsNullOrEmpty(RespConserv_Denominazione))
                        RespConserv_Denominazione = "";
                }


                if (string.IsNullOrEmpty(RespConserv_DomFisc_ComuneStato))
                    RespConserv_DomFisc_ComuneStato = "";

                if (string.IsNullOrEmpty(RespConserv_DomFisc_Provincia))
                    RespConserv_DomFisc_Provincia = "";

                if (string.IsNullOrEmpty(RespConserv_DomFisc_FrazVia))
                    RespConserv_DomFisc_FrazVia = "";

                if (string.IsNullOrEmpty(RespConserv_DomFisc_NumCivico))
                    RespConserv_DomFisc_NumCivico = "";

                if (string.IsNullOrEmpty(RespConserv_DomFisc_Cap))
                    RespConserv_DomFisc_Cap = "";
                #endregion

                #region INTERMEDIARIO TRASMITTENTE

                if (string.IsNullOrEmpty(IntermediarioTrasm_CodFisc) && IntermediarioTrasm_Usato == true)
                    IntermediarioTrasm_CodFisc = "";

                // An empty value becomes "0" so Convert.ToInt16 in ValorizzaRecordByDB reads 0
                // instead of failing; this runs even when no intermediary is used.
                if (string.IsNullOrEmpty(IntermediarioTrasm_ImpegnoTrasm))
                    IntermediarioTrasm_ImpegnoTrasm = "0";

                // Date and registration-number defaults apply only when an intermediary is flagged
                // as used; a missing date then becomes 1 January 1900.
                if (IntermediarioTrasm_Usato == true)
                {
                    if (string.IsNullOrEmpty(IntermediarioTrasm_ImpegnoTrasm))
                        IntermediarioTrasm_ImpegnoTrasm = "";

                    if (IntermediarioTrasm_DataImpegno == null)
                        IntermediarioTrasm_DataImpegno = new DateTime(1900, 1, 1);

                    if (!string.IsNullOrEmpty(IntermediarioTrasm_ImpegnoTrasm))
                    {
                        ClsFunzioni.IsNumeric(IntermediarioTrasm_ImpegnoTrasm);
                        if (Convert.ToInt32(IntermediarioTrasm_ImpegnoTrasm) < 1 || Convert.ToInt32(IntermediarioTrasm_ImpegnoTrasm) > 2)
                        {
                        }
                    }
                    if (string.IsNullOrEmpty(IntermediarioTrasm_NumIscrCaf))
                        IntermediarioTrasm_NumIscrCaf = "";

                    if (!string.IsNullOrEmpty(IntermediarioTrasm_NumIscrCaf))
                    {
                        if (IntermediarioTrasm_NumIscrCaf.Length != 5)
                        {
                        }
                    }
                    else
                        IntermediarioTrasm_NumIscrCaf = "";
                }
                #endregion

                #region LUOGO CONSERVAZIONE
                // These lines assign the backing fields directly instead of the properties, which
                // has the same effect here because the setters only store the value.
                if (string.IsNullOrEmpty(_LuogoCons_ComuneStato))
                    _LuogoCons_ComuneStato = "";

                if (string.IsNullOrEmpty(_LuogoCons_Provincia))
                    _LuogoCons_Provincia = "";

                if (string.IsNullOrEmpty(_LuogoCons_FrazVia))
                    _LuogoCons_FrazVia = "";

                if (string.IsNullOrEmpty(_LuogoCons_NumCivico))
                    _LuogoCons_NumCivico = "";

                if (string.IsNullOrEmpty(_LuogoCons_Cap))
                    _LuogoCons_Cap = "";

                #endregion
                // Reaching here means every rule passed and every blank field has its default.
                return true;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.CRITIC);
                return false;
            }
        }

        /// <summary>
        /// Returns false, with an INFO message, when the code is still used by at least one lot or
        /// by an e-invoice record; Delete calls it first and stops on false.
        /// </summary>
        public bool ValidaDelete()
        {
            string NomeFunzione = "ValidaDelete";
            string chiamante = Cls_Base.GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                #region generale Valida

                // Lots are checked first, so a code used by both a lot and an e-invoice reports
                // only the lot message.
                ClsASLottiTestata_Collection PecLottoColl = ClsASLottiTestata.GetByCodiceDitta(Codice);
                if (PecLottoColl != null && PecLottoColl.Count > 0)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, "Attenzione non è possibile cancellare l'anagrafica ditta impronta informatica in quanto è associata ad almeno un lotto. Cancellazione non possibile.", Utility.ClsStrutture.enumTipoErrore.INFO);
                    return false;
                }
                // Exceptions from the e-invoice lookup are caught and ignored, so a failed lookup
                // lets the delete go on as if no e-invoice were found.
                try
                {
                    //se esiste un parametro associato mi esco
                    if (FE_Consolle.GetByCodiceDittaImprontaInformatica(Codice) != null)
                    {
                        ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, "Attenzione non è possibile cancellare l'anagrafica ditta impronta informatica in quanto è associata ad una fattura elettronica. Cancellazione non possibile.", Utility.ClsStrutture.enumTipoErrore.INFO);
                        return false;
                    }
                }
                catch (Exception)
                {
                }
                #endregion                

                return true;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.CRITIC);
                return false;
            }
        }

        /// <summary>
        /// Copies every property to a new object except IsNew, which stays true from the field
        /// initializer. This makes Insert on the copy run the new-record checks. Only Duplica calls
        /// it within this class.
        /// </summary>
        ClsASImprontaInfAnagrafiDitte Clone()
        {
            string NomeFunzione = "Clone";
            string chiamante = Cls_Base.GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                ClsASImprontaInfAnagrafiDitte cls = new ClsASImprontaInfAnagrafiDitte();

                cls.TitContab_CodFiscale = TitContab_CodFiscale;
                cls.TitContab_PartitaIva = TitContab_PartitaIva;
                cls.TitContab_TipoSoggetto = TitContab_TipoSoggetto;
                cls.TitContab_Cognome = TitContab_Cognome;
                cls.TitContab_Nome = TitContab_Nome;
                cls.TitContab_Sesso = TitContab_Sesso;
                cls.TitContab_ComuneStatoNascita = TitContab_ComuneStatoNascita;
                cls.TitContab_Provincia = TitContab_Provincia;
                cls.TitContab_DataNascita = TitContab_DataNascita;
                cls.TitContab_Denominazione = TitContab_Denominazione;
                cls.TitContab_DomFisc_ComuneStato = TitContab_DomFisc_ComuneStato;
                cls.TitContab_DomFisc_Provincia = TitContab_DomFisc_Provincia;
                cls.TitContab_DomFisc_FrazVia = TitContab_DomFisc_FrazVia;
                cls.TitContab_DomFisc_NumCivico = TitContab_DomFisc_NumCivico;
                cls.TitContab_DomFisc_Cap = TitContab_DomFisc_Cap;
                cls.TitContab_FatturazioneElettronica = TitContab_FatturazioneElettronica;
                cls.RespConserv_CodFiscale = RespConserv_CodFiscale;
                cls.RespConserv_TipoSoggetto = RespConserv_TipoSoggetto;
                cls.RespConserv_Cognome = RespConserv_Cognome;
                cls.RespConserv_Nome = RespConserv_Nome;
                cls.RespConserv_Sesso = RespConserv_Sesso;
                cls.RespConserv_ComuneStatoNascita = RespConserv_ComuneStatoNascita;
                cls.RespConserv_Provincia = RespConserv_Provincia;
                cls.RespConserv_DataNascita = RespConserv_DataNascita;
                cls.RespConserv_Denominazione = RespConserv_Denominazione;
                cls.RespConserv_DomFisc_ComuneStato = RespConserv_DomFisc_ComuneStato;
                cls.RespConserv_DomFisc_Provincia = RespConserv_DomFisc_Provincia;
                cls.RespConserv_DomFisc_FrazVia = RespConserv_DomFisc_FrazVia;
                cls.RespConserv_DomFisc_NumCivico = RespConserv_DomFisc_NumCivico;
                cls.RespConserv_DomFisc_Cap = RespConserv_DomFisc_Cap;
                cls.IntermediarioTrasm_Usato = IntermediarioTrasm_Usato;
                cls.IntermediarioTrasm_CodFisc = IntermediarioTrasm_CodFisc;
                cls.IntermediarioTrasm_NumIscrCaf = IntermediarioTrasm_NumIscrCaf;
                cls.IntermediarioTrasm_ImpegnoTrasm = IntermediarioTrasm_ImpegnoTrasm;
                cls.IntermediarioTrasm_DataImpegno = IntermediarioTrasm_DataImpegno;
                cls.LuogoCons_ComuneStato = LuogoCons_ComuneStato;
                cls.LuogoCons_Provincia = LuogoCons_Provincia;
                cls.LuogoCons_FrazVia = LuogoCons_FrazVia;
                cls.LuogoCons_NumCivico = LuogoCons_NumCivico;
                cls.LuogoCons_Cap = LuogoCons_Cap;
                cls.Codice = Codice;
                cls.Descrizione = Descrizione;
                cls.DatiTrasm_SoggettoObbTrasm = DatiTrasm_SoggettoObbTrasm;


                return cls;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.CRITIC);
                return null;
            }
        }


        /// <summary>
        /// Creates a copy of this company under CodiceNew, with CodiceNew also used as the
        /// description, and then copies the delegates and e-invoicing parameters under the new
        /// code. It returns false when the insert of the copy fails or an exception is logged. When
        /// parameters exist, the result of their insert is returned; otherwise it returns true.
        /// </summary>
        public bool Duplica(string CodiceNew)
        {
            string NomeFunzione = "Insert";
            string chiamante = Cls_Base.GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                //Inserisco l'anagrafica
                ClsASImprontaInfAnagrafiDitte Anag = Clone();
                Anag.Codice = CodiceNew;
                // Using the code as the description keeps Valida's uniqueness check from failing
                // on the copied description; it still fails if another record already uses
                // CodiceNew as its description.
                Anag.Descrizione = CodiceNew;

                // Delegates and parameters are copied only after the new company row is saved, so
                // a failed insert leaves nothing else behind.
                if (Anag.Insert() != -1)
                {
                    // Delegates are read by the old code, changed to point at CodiceNew and
                    // inserted again as new rows; each insert result is ignored.
                    ClsASImprontaInfDitteDelegati_Collection ElemColl = ClsASImprontaInfDitteDelegati.GetByCodiceDittaAS(Codice);

                    if (ElemColl != null)
                    {
                        foreach (ClsASImprontaInfDitteDelegati elem in ElemColl)
                        {
                            elem.CodiceAnagrafeDittaImprInf = CodiceNew;
                            elem.Insert();
                        }
                    }

                    //parametri fatt elettronica
                    ClsFE_Parametri FatElettronicaPar = ClsFE_Parametri.GetByPk(Codice);
                    if (FatElettronicaPar != null)
                    {
                        // The parameters are cloned rather than changed in place, so the origin
                        // company keeps its own record.
                        ClsFE_Parametri elem = FatElettronicaPar.Clone();
                        elem.DittaImprontaInf = CodiceNew;
                        return elem.Insert();
                    }
                    return true;
                }
                else
                    return false;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.CRITIC);
                return false;
            }
        }


        /// <summary>
        /// Returns the records the DB layer links to the current company code held by ClsFramework.
        /// If the DB layer returns null, an empty collection is returned. Null is returned only
        /// after a logged exception.
        /// </summary>
        public static ClsASImprontaInfAnagrafiDitte_Collection GetAsDitteAssociate()
        {
            string NomeFunzione = "GetAllCollection";
            string chiamante = Cls_Base.GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                DB.AS_ImprontaInf_AnagrafiDitte_Collection coll = DB.AS_ImprontaInf_AnagrafiDitte.GetAsDitteAssociate(ClsFramework.CodiceDitta);
                ClsASImprontaInfAnagrafiDitte_Collection cls = new ClsASImprontaInfAnagrafiDitte_Collection();
                if (coll != null)
                {
                    foreach (DB.AS_ImprontaInf_AnagrafiDitte db1 in coll)
                    {
                        // A row that GetDB cannot map is added as null, so callers may find null
                        // elements.
                        cls.Add(GetDB(db1));
                    }
                }
                return cls;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.CRITIC);
                return null;
            }
        }


        /// <summary>
        /// Loads every stored company record through GetDB, with the same empty-collection and null
        /// rules as GetAsDitteAssociate.
        /// </summary>
        public static ClsASImprontaInfAnagrafiDitte_Collection GetAllCollection()
        {
            string NomeFunzione = "GetAllCollection";
            string chiamante = Cls_Base.GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                DB.AS_ImprontaInf_AnagrafiDitte_Collection coll = DB.AS_ImprontaInf_AnagrafiDitte.GetAllCollection();
                ClsASImprontaInfAnagrafiDitte_Collection cls = new ClsASImprontaInfAnagrafiDitte_Collection();
                if (coll != null)
                {
                    foreach (DB.AS_ImprontaInf_AnagrafiDitte db1 in coll)
                    {
                        cls.Add(GetDB(db1));
                    }
                }
                return cls;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.CRITIC);
                return null;
            }
        }

        #endregion
    }
}
