/*
 * Maps rows of the AS_ImprontaInf_Delegati table to ClsAsImprontaInfDelegati objects and moves
 * data both ways between them and the DB.AS_ImprontaInf_Delegati record class. Static readers
 * fetch DB records and convert each one through GetDB. Instance writers copy their properties into
 * a fresh record through ValorizzaRecordByDB, then call Insert, Update or Delete on it. Insert and
 * Update run Valida first and stop with -1 when it fails; Delete does not validate. Errors caught
 * inside these methods are reported through ClsGestioneMessaggi.GeneraErrore rather than rethrown,
 * so callers see null, -1, 0 or false. The file also declares the list type the readers return.
 */
using System;
using System.Collections.Generic;
using AccessoDB;

namespace GestoreFramework
{
    /// <summary>
    /// Classe gestione della tabella AS_ImprontaInf_Delegati
    /// </summary>
    public class ClsAsImprontaInfDelegati : Cls_Base
    {
        /// <summary>
        /// Static methods have no instance to take a sender from, so their catch blocks report
        /// through this shared field. It stays null until some caller assigns it. Valida's catch
        /// uses it too.
        /// </summary>
        public static object senderStatico;
        /// <summary>
        /// Combined with each method name by Cls_Base.GetChiamante to build the description
        /// attached to error messages.
        /// </summary>
        private const string NomeClasse = "ClsAsImprontaInfDelegati";

        #region Variabili Private
        private int? _Id;
        private bool _IsNew;
        /// <summary>
        /// String fields start as empty strings rather than null, so an object built with the
        /// parameterless constructor exposes empty values, which Valida treats as missing.
        /// </summary>
        private string _DescrSintetica = "";
        private string _CodFiscale = "";
        private string _TipoSoggetto = "";
        private string _Cognome = "";
        private string _Nome = "";
        private string _Sesso = "";
        private string _ComuneStatoNascita = "";
        private string _Provincia = "";
        /// <summary>
        /// The birth date starts with a value, not null. The DataNascita check in Valida therefore
        /// passes for a new object unless a caller sets DataNascita to null or sets DataNascita_Str
        /// to text that converts to null.
        /// </summary>
        private DateTime? _DataNascita = Convert.ToDateTime("01/01/1900");
        private string _Denominazione = "";
        private string _DomFisc_ComuneStato = "";
        private string _DomFisc_Provincia = "";
        private string _DomFisc_FrazVia = "";
        private string _DomFisc_NumCivico = "";
        private string _DomFisc_Cap = "";
        #endregion

        #region Costruttori

        public ClsAsImprontaInfDelegati()
        {
        }

        public ClsAsImprontaInfDelegati(object sender)
            : base(sender)
        {
        }

        #endregion

        #region Proprieta'

        /// <summary>
        /// Id starts as null; Insert always replaces it with a generated value, and
        /// IsDelegatoAssociatoADitta answers false without a query while it is null.
        /// </summary>
        public int? Id
        {
            get { return _Id; }
            set { _Id = value; }
        }
        public string DescrSintetica
        {
            get { return _DescrSintetica; }
            set { _DescrSintetica = value; }
        }
        public string CodFiscale
        {
            get { return _CodFiscale; }
            set { _CodFiscale = value; }
        }
        public string TipoSoggetto
        {
            get { return _TipoSoggetto; }
            set { _TipoSoggetto = value; }
        }
        public string Cognome
        {
            get { return _Cognome; }
            set { _Cognome = value; }
        }
        public string Nome
        {
            get { return _Nome; }
            set { _Nome = value; }
        }
        public string Sesso
        {
            get { return _Sesso; }
            set { _Sesso = value; }
        }
        public string ComuneStatoNascita
        {
            get { return _ComuneStatoNascita; }
            set { _ComuneStatoNascita = value; }
        }
        public string Provincia
        {
            get { return _Provincia; }
            set { _Provincia = value; }
        }
        public DateTime? DataNascita
        {
            get { return _DataNascita; }
            set { _DataNascita = value; }
        }
        /// <summary>
        /// Text view of the same backing field as DataNascita: the getter formats _DataNascita
        /// through TnetConvert.ToDataString, and the setter replaces it with the result of
        /// TnetConvert.ToDatetimeOrNull. Writing either property therefore overwrites the other.
        /// </summary>
        public string DataNascita_Str
        {
            get { return TnetConvert.ToDataString(_DataNascita); }
            set { _DataNascita = TnetConvert.ToDatetimeOrNull(value); }
        }
        public string Denominazione
        {
            get { return _Denominazione; }
            set { _Denominazione = value; }
        }
        public string DomFisc_ComuneStato
        {
            get { return _DomFisc_ComuneStato; }
            set { _DomFisc_ComuneStato = value; }
        }
        public string DomFisc_Provincia
        {
            get { return _DomFisc_Provincia; }
            set { _DomFisc_Provincia = value; }
        }
        public string DomFisc_FrazVia
        {
            get { return _DomFisc_FrazVia; }
            set { _DomFisc_FrazVia = value; }
        }
        public string DomFisc_NumCivico
        {
            get { return _DomFisc_NumCivico; }
            set { _DomFisc_NumCivico = value; }
        }
        public string DomFisc_Cap
        {
            get { return _DomFisc_Cap; }
            set { _DomFisc_Cap = value; }
        }
        /// <summary>
        /// IsNew has no counterpart in ValorizzaRecordByDB or GetDB. Objects built by the static
        /// readers keep the default false, and the flag never reaches the database record.
        /// </summary>
        public bool IsNew
        {
            get { return _IsNew; }
            set { _IsNew = value; }
        }

        #endregion

        #region Metodi su record

        /// <summary>
        /// Efettua la ricerca sul record per chiave primaria
        /// </summary>
        /// <returns>i dati letti altrimenti null</returns>
        public static ClsAsImprontaInfDelegati GetByPk(object id)
        {
            string Metodo = "GetByPK";
            string MethodName = NomeClasse + "." + Metodo;
            // The description is built before the try block so the catch can attach it to the
            // error message.
            string MethodDescription = Cls_Base.GetChiamante(NomeClasse, Metodo);

            try
            {
                // ricerco il record tramite class DB
                DB.AS_ImprontaInf_Delegati Tmp_AS_ImprontaInf_Delegati = DB.AS_ImprontaInf_Delegati.GetByPk(id);

                // A null record means no row matched the key, and the method returns null without
                // raising a message. A caught exception also returns null, but in that case an
                // error message has already been raised.
                if (Tmp_AS_ImprontaInf_Delegati != null)
                {
                    // The returned object is new and holds the record's field values copied by
                    // GetDB.
                    return ClsAsImprontaInfDelegati.GetDB(Tmp_AS_ImprontaInf_Delegati);
                }

                return null;
            }
            catch (Exception Err)
            {
                // A static method cannot reach the inherited senderPerGestore, so the error is
                // routed through senderStatico.
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, MethodDescription, Err.ToString());
                return null;
            }
        }
        /// <summary>
        /// Effettua l'insert sul database dei dati impostati nelle proprieta'.
        /// </summary>
        /// <returns>-1 in caso di errore altrimenti il record inserito o la pk</returns>
        public int Insert()
        {
            string Metodo = "Insert";
            string MethodName = NomeClasse + "." + Metodo;
            string MethodDescription = Cls_Base.GetChiamante(NomeClasse, Metodo);
            try
            {
                // Validation runs before an Id is generated, so a rejected object keeps its
                // previous Id and no database call is made.
                if (this.Valida() == false)
                    return -1;

                // The new key is the current maximum Id plus one: if the highest stored Id is 41,
                // the record gets 42. Any Id the caller set beforehand is overwritten.
                this.Id = DB.AS_ImprontaInf_Delegati.GetMax() + 1;

                // The result is whatever the DB record's Insert returns. This method's own -1
                // marks only a validation failure or a caught exception.
                return this.ValorizzaRecordByDB().Insert();
            }
            catch (Exception Err)
            {
                // Instance methods report through senderPerGestore, inherited from Cls_Base,
                // instead of the static sender.
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, MethodDescription, Err.ToString());
                return -1;
            }
        }
        /// <summary>
        /// Effettua l'update sul database dei dati impostati nelle proprieta'.
        /// </summary>
        /// <returns>-1 in caso di errore altrimenti il record aggiornato</returns>
        public int Update()
        {
            string Metodo = "Update";
            string MethodName = NomeClasse + "." + Metodo;
            string MethodDescription = Cls_Base.GetChiamante(NomeClasse, Metodo);
            try
            {
                // Same validation as Insert, but the Id is not regenerated; whatever Id the object
                // holds is sent along with the other fields.
                if (this.Valida() == false)
                    return -1;

                // The record is rebuilt from the current properties at this moment, so property
                // changes made after Update returns do not affect what was sent.
                return this.ValorizzaRecordByDB().Update();
            }
            catch (Exception Err)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, MethodDescription, Err.ToString());
                return -1;
            }
        }
        /// <summary>
        /// Efettua la cancellazione del record dal database con chaive
        /// primaria impostats nelle proprieta'
        /// </summary>
        /// <returns>1 se la cancellazione ha avuto successo altrimenti 0 o -1</returns>
        public int Delete()
        {
            string Metodo = "Delete";
            string MethodName = NomeClasse + "." + Metodo;
            string MethodDescription = Cls_Base.GetChiamante(NomeClasse, Metodo);
            try
            {
                // Delete skips Valida, so an object whose descriptive fields are empty is not
                // rejected here; all fields are still copied into the record.
                return this.ValorizzaRecordByDB().Delete();
            }
            catch (Exception Err)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, MethodDescription, Err.ToString());
                // A caught exception returns 0 here, while Insert and Update return -1.
                return 0;
            }
        }

        /// <summary>
        /// Checks run in a fixed order and stop at the first failure, so each call raises at most
        /// one message. The order is: fields required for every delegate, then fields that depend
        /// on TipoSoggetto, then the fiscal domicile, and last the maximum lengths. Sesso is never
        /// required, only limited to one character.
        /// </summary>
        public bool Valida()
        {
            string Metodo = "Valida";
            string MethodName = NomeClasse + "." + Metodo;
            string MethodDescription = Cls_Base.GetChiamante(NomeClasse, Metodo);
            try
            {
                // Description and tax code are required whatever TipoSoggetto holds.
                if (string.IsNullOrEmpty(this.DescrSintetica))
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, MethodDescription, "Inserire la descrizione.");
                    return false;
                }

                if (string.IsNullOrEmpty(this.CodFiscale))
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, MethodDescription, "Inserire il codice fiscale per il delegato.");
                    return false;
                }

                // Only the exact uppercase value "F" selects this branch, which requires surname,
                // name, birth place, province and birth date. Any other value, including an empty
                // string or a lowercase "f", falls through to the else branch.
                if (this.TipoSoggetto == "F")
                {
                    if (string.IsNullOrEmpty(this.Cognome))
                    {
                        GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, MethodDescription, "Inserire il cognome per il delegato.");
                        return false;
                    }

                    if (string.IsNullOrEmpty(this.Nome))
                    {
                        GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, MethodDescription, "Inserire il nome per il delegato.");
                        return false;
                    }

                    if (string.IsNullOrEmpty(this.ComuneStatoNascita))
                    {
                        GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, MethodDescription, "Inserire il comune/stato nascita per il delegato.");
                        return false;
                    }

                    if (string.IsNullOrEmpty(this.Provincia))
                    {
                        GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, MethodDescription, "Inserire la provincia per il delegato.");
                        return false;
                    }

                    if (!this.DataNascita.HasValue)
                    {
                        GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, MethodDescription, "Inserire la data di nascita per il delegato.");
                        return false;
                    }
                }
                else
                {
                    // For every TipoSoggetto other than "F", only Denominazione is required here.
                    // For example, TipoSoggetto "G" with Cognome and Nome filled but Denominazione
                    // empty fails, and an empty Cognome would not be checked at all.
                    if (string.IsNullOrEmpty(this.Denominazione))
                    {
                        GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, MethodDescription, "Inserire la denominazione per il delegato.");
                        return false;
                    }
                }

                // The five fiscal domicile fields are required for both kinds of subject and are
                // checked in this order.
                if (string.IsNullOrEmpty(this.DomFisc_ComuneStato))
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, MethodDescription, "Inserire il comune/stato domicilio fiscale per il delegato.");
                    return false;
                }

                if (string.IsNullOrEmpty(this.DomFisc_Provincia))
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, MethodDescription, "Inserire la provincia domicilio fiscale per il delegato.");
                    return false;
                }

                if (string.IsNullOrEmpty(this.DomFisc_FrazVia))
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, MethodDescription, "Inserire la frazione/via domicilio fiscale per il delegato.");
                    return false;
                }

                if (string.IsNullOrEmpty(this.DomFisc_NumCivico))
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, MethodDescription, "Inserire il numero civico domicilio fiscale per il delegato.");
                    return false;
                }

                if (string.IsNullOrEmpty(this.DomFisc_Cap))
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, MethodDescription, "Inserire il cap domicilio fiscale per il delegato.");
                    return false;
                }

                // Length limits apply only after all required fields are present. Each check skips
                // empty values, so these checks only reject text that is too long: a 101-character
                // DescrSintetica fails, while one of 100 characters passes.
                if (!string.IsNullOrEmpty(_DescrSintetica) && _DescrSintetica.Length > 100)
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, MethodDescription, "Campo DescrSintetica: la lunghezza eccede i 100 caratteri consentiti.");
                    return false;
                }

                // Only the upper bound is checked, so a non-empty tax code of 1 to 16 characters
                // passes with no format check.
                if (!string.IsNullOrEmpty(_CodFiscale) && _CodFiscale.Length > 16)
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, MethodDescription, "Campo CodFiscale: la lunghezza eccede i 16 caratteri consentiti.");
                    return false;
                }

                // A value such as "FG" already took the else branch above, because it differs from
                // "F", and is then rejected here for exceeding one character.
                if (!string.IsNullOrEmpty(_TipoSoggetto) && _TipoSoggetto.Length > 1)
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, MethodDescription, "Campo TipoSoggetto: la lunghezza eccede i 1 caratteri consentiti.");
                    return false;
                }

                if (!string.IsNullOrEmpty(_Cognome) && _Cognome.Length > 60)
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, MethodDescription, "Campo Cognome: la lunghezza eccede i 60 caratteri consentiti.");
                    return false;
                }

                if (!string.IsNullOrEmpty(_Nome) && _Nome.Length > 60)
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, MethodDescription, "Campo Nome: la lunghezza eccede i 60 caratteri consentiti.");
                    return false;
                }

                // Sesso is checked only here; an empty value passes because it is never required.
                if (!string.IsNullOrEmpty(_Sesso) && _Sesso.Length > 1)
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, MethodDescription, "Campo Sesso: la lunghezza eccede i 1 caratteri consentiti.");
                    return false;
                }

                // The birth place allows up to 40 characters, the same limit as
                // DomFisc_ComuneStato.
                if (!string.IsNullOrEmpty(_ComuneStatoNascita) && _ComuneStatoNascita.Length > 40)
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, MethodDescription, "Campo Comune  Stato Nascita: la lunghezza eccede i 40 caratteri consentiti.");
                    return false;
                }

                // Both province fields allow at most two characters, so a value such as "ABC"
                // fails here and in the DomFisc_Provincia check below.
                if (!string.IsNullOrEmpty(_Provincia) && _Provincia.Length > 2)
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, MethodDescription, "Campo Provincia: la lunghezza eccede i 2 caratteri consentiti.");
                    return false;
                }

                if (!string.IsNullOrEmpty(_Denominazione) && _Denominazione.Length > 60)
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, MethodDescription, "Campo Denominazione: la lunghezza eccede i 60 caratteri consentiti.");
                    return false;
                }

                if (!string.IsNullOrEmpty(_DomFisc_ComuneStato) && _DomFisc_ComuneStato.Length > 40)
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, MethodDescription, "Campo DomFisc Comune/Stato: la lunghezza eccede i 40 caratteri consentiti.");
                    return false;
                }

                if (!string.IsNullOrEmpty(_DomFisc_Provincia) && _DomFisc_Provincia.Length > 2)
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, MethodDescription, "Campo Dom Fisc Provincia: la lunghezza eccede i 2 caratteri consentiti.");
                    return false;
                }

                // Street and locality share one field limited to 35 characters.
                if (!string.IsNullOrEmpty(_DomFisc_FrazVia) && _DomFisc_FrazVia.Length > 35)
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, MethodDescription, "Campo DomFisc_FrazVia: la lunghezza eccede i 35 caratteri consentiti.");
                    return false;
                }

                // The house number is plain text up to six characters, so values with letters or
                // slashes such as "12/A" pass as long as they fit.
                if (!string.IsNullOrEmpty(_DomFisc_NumCivico) && _DomFisc_NumCivico.Length > 6)
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, MethodDescription, "Campo DomFisc_NumCivico: la lunghezza eccede i 6 caratteri consentiti.");
                    return false;
                }

                // Only length is checked: "12345" and "ABCDE" both pass, while "123456" fails.
                if (!string.IsNullOrEmpty(_DomFisc_Cap) && _DomFisc_Cap.Length > 5)
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, MethodDescription, "Campo DomFisc_Cap: la lunghezza eccede i 5 caratteri consentiti.");
                    return false;
                }

                // Reached only when every check above passed.
                return true;
            }
            catch (Exception Err)
            {
                // An exception thrown inside validation counts as a failure and is reported
                // through senderStatico, not senderPerGestore.
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, MethodDescription, Err.ToString());
                return false;
            }
        }

        /// <summary>
        /// Controlla se il delegato è associato ad una ditta (in tabella AS_ImprontaInf_DitteDelegati)
        /// </summary>
        /// <returns>true se il delegato è associato ad una ditta altrimenti false</returns>
        public bool IsDelegatoAssociatoADitta()
        {
            // The list starts empty and is replaced by the lookup result only when an Id exists.
            ClsASImprontaInfDitteDelegati_Collection lstDittaDelegati = new ClsASImprontaInfDitteDelegati_Collection();

            // An object without an Id gets false without any query.
            if (this.Id.HasValue)//se il delegato è un record già salvato allora ne verifico l'associazione alle ditte
            {
                lstDittaDelegati = ClsASImprontaInfDitteDelegati.GetByIdDelegato(this.Id.Value);

                // GetByIdDelegato returns null after a caught error, and that case is treated like
                // having no links: the result is false. True requires at least one link row for
                // this Id.
                if (lstDittaDelegati != null && lstDittaDelegati.Count > 0)
                    return true;
            }

            return false;
        }
        #endregion

        #region Metodi su classi esterne

        /// <summary>
        /// Builds a new DB record from the current property values, one field for each property
        /// except IsNew. Insert, Update and Delete each call this immediately before their database
        /// operation.
        /// </summary>
        private DB.AS_ImprontaInf_Delegati ValorizzaRecordByDB()
        {
            string Metodo = "ValorizzaRecordByDB";
            string MethodName = NomeClasse + "." + Metodo;
            string MethodDescription = Cls_Base.GetChiamante(NomeClasse, Metodo);
            try
            {
                //istanzio la classe del database class
                return new DB.AS_ImprontaInf_Delegati()
                {
                    CodFiscale = this.CodFiscale,
                    Cognome = this.Cognome,
                    ComuneStatoNascita = this.ComuneStatoNascita,
                    Id = this.Id,
                    DescrSintetica = this.DescrSintetica,
                    TipoSoggetto = this.TipoSoggetto,
                    Nome = this.Nome,
                    Sesso = this.Sesso,
                    Provincia = this.Provincia,
                    DataNascita = this.DataNascita,
                    Denominazione = this.Denominazione,
                    DomFisc_ComuneStato = this.DomFisc_ComuneStato,
                    DomFisc_Provincia = this.DomFisc_Provincia,
                    DomFisc_FrazVia = this.DomFisc_FrazVia,
                    DomFisc_NumCivico = this.DomFisc_NumCivico,
                    DomFisc_Cap = this.DomFisc_Cap
                };
            }
            catch (Exception Err)
            {
                // On a caught exception this returns null; the calling Insert, Update or Delete
                // then fails when it uses the null record, and its own catch reports a second
                // error.
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, MethodDescription, Err.ToString());
                return null;
            }
        }

        /// <summary>
        /// Metodo di ritorno della lista di tutti i delegati della tabella As_ImprontaInf_Delegati
        /// Notare che il campo "TotaleRighePerPaginazione" non viene inizializzato.
        /// </summary>
        public static ClsAsImprontaInfDelegati_Collection GetAllCollection()
        {
            // Each DB record is converted with GetDB. A null collection from the DB layer yields
            // an empty list, and only a caught exception yields null.
            string Metodo = "GetAllCollection";
            string MethodName = NomeClasse + "." + Metodo;
            string MethodDescription = Cls_Base.GetChiamante(NomeClasse, Metodo);
            try
            {
                DB.AS_ImprontaInf_Delegati_Collection lstRecords = DB.AS_ImprontaInf_Delegati.GetAllCollection();
                ClsAsImprontaInfDelegati_Collection lstClasse = new ClsAsImprontaInfDelegati_Collection();

                if (lstRecords != null)
                {
                    // converto la lista in una
                    // lista della mia classe
                    foreach (DB.AS_ImprontaInf_Delegati Tmp_record in lstRecords)
                    {
                        // If GetDB fails for a record it returns null, and that null is added to
                        // the list as an entry.
                        lstClasse.Add(GetDB(Tmp_record));
                    }
                }

                return lstClasse;
            }
            catch (Exception Err)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, MethodDescription, Err.ToString());
                return null;
            }
        }
        // interpreta il tipo passato e ritorna il tipo corretto 
        // struttura dati della lista dei valori della tabella As_ImprontaInf_Delegati
        private static ClsAsImprontaInfDelegati GetDB(DB.AS_ImprontaInf_Delegati t)
        {
            // Reverse of ValorizzaRecordByDB: copies every field of the DB record into a new
            // object built with the parameterless constructor, so no sender is passed to the base
            // class and IsNew stays false.
            string Metodo = "GetDB";
            string MethodName = NomeClasse + "." + Metodo;
            string MethodDescription = Cls_Base.GetChiamante(NomeClasse, Metodo);
            try
            {
                return new ClsAsImprontaInfDelegati()
                {
                    CodFiscale = t.CodFiscale,
                    Cognome = t.Cognome,
                    ComuneStatoNascita = t.ComuneStatoNascita,
                    Id = t.Id,
                    DescrSintetica = t.DescrSintetica,
                    TipoSoggetto = t.TipoSoggetto,
                    Nome = t.Nome,
                    Sesso = t.Sesso,
                    Provincia = t.Provincia,
                    DataNascita = t.DataNascita,
                    Denominazione = t.Denominazione,
                    DomFisc_ComuneStato = t.DomFisc_ComuneStato,
                    DomFisc_Provincia = t.DomFisc_Provincia,
                    DomFisc_FrazVia = t.DomFisc_FrazVia,
                    DomFisc_NumCivico = t.DomFisc_NumCivico,
                    DomFisc_Cap = t.DomFisc_Cap
                };

            }
            catch (Exception Err)
            {
                // A null record argument fails on the first field read; the exception lands here
                // and the method returns null.
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, MethodDescription, Err.ToString());
                return null;
            }
        }

        /// <summary>
        /// Returns the delegates that the DB layer selects for the given company code, converted in
        /// the same way as GetAllCollection: an empty list when the DB returns null, and null after
        /// a caught exception.
        /// </summary>
        public static ClsAsImprontaInfDelegati_Collection GetDelegatiByCodDittaImprInf(string codiceDittaImprInf)
        {
            string Metodo = "GetDelegatiByCodDittaImprInf";
            string MethodName = NomeClasse + "." + Metodo;
            string MethodDescription = Cls_Base.GetChiamante(NomeClasse, Metodo);

            try
            {
                // The code is passed through unchanged, including null or empty values; the
                // selection is done by the DB method.
                DB.AS_ImprontaInf_Delegati_Collection lstRecords = DB.AS_ImprontaInf_Delegati.GetDelegatiByCodDittaImprInf(codiceDittaImprInf);
                ClsAsImprontaInfDelegati_Collection lstClasse = new ClsAsImprontaInfDelegati_Collection();

                if (lstRecords != null)
                {
                    foreach (DB.AS_ImprontaInf_Delegati Tmp_record in lstRecords)
                    {
                        lstClasse.Add(GetDB(Tmp_record));
                    }
                }

                return lstClasse;
            }
            catch (Exception Err)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, MethodDescription, Err.ToString());
                return null;
            }
        }
        #endregion
    }

    /// <summary>
    /// Classe di estensione della lista della classe ClsAsImprontaInfDelegati
    /// </summary>
    [Serializable()]
    public class ClsAsImprontaInfDelegati_Collection : List<ClsAsImprontaInfDelegati>
    {
        /// <summary>
        /// Extra count stored alongside the items. None of the readers in this file set it, so the
        /// lists they return report 0.
        /// </summary>
        private int _totaleRighePerPaginazione;

        public ClsAsImprontaInfDelegati_Collection()
        {
        }

        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }
}
