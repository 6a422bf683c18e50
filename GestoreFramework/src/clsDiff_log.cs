/*
 * Wraps DB.DIFF_log rows. One instance holds an elaboration id, a row number, the elaboration date
 * and type, a user, an outcome, notes, a category code and a company field. salva writes the
 * current values as a new row. The static readers fetch rows by company and id, optionally
 * filtered by outcome, or a distinct list of elaborations, and copy them into the nested
 * collection type. Reader errors go to the message manager through the shared senderStatico and
 * end in null, while salva reports nothing and returns false.
 */
using System;
using System.Collections.Generic;
using DB;
using Utility;
using GestoreMessaggi;
namespace GestoreFramework
{
    public class clsDiff_log : Cls_Base
    {
        #region Dichiarazioni

        /// <summary>
        /// Fed to GetChiamante with each method name to label reported errors.
        /// </summary>
        private const string NomeClasse = "clsDiff_log";

        private int _id_Elab;
        private int _nRiga;
        private DateTime _dataElab;
        private string _tipoElab;
        private string _utente;
        private string _esito;
        private string _note;
        private int _codCategoria;
        private string _DittaBusiness;
        private bool _IsNew;

        /// <summary>
        /// The static readers pass this to the message manager as the error sender. It is this
        /// class's own static field, separate from the same-named field in other classes, and it
        /// stays null unless a caller assigns it.
        /// </summary>
        public static object senderStatico;

        #endregion

        #region Costruttori
        
        /// <summary>
        /// Costruttore vuoto
        /// </summary>
        public clsDiff_log()
        {

        }

        /// <summary>
        /// Tutti i costruttori di ereditarietà devono chiamare il costruttore di base della classe
        /// </summary>
        /// <param name="sender"></param>
        public clsDiff_log(object sender)
            : base(sender)
        {
        }

        #endregion

        #region Proprietà

        #region parte generata automaticamente
        /// <summary>
        /// Setters in this region assign only when the value differs. The stored result is the same
        /// as a plain assignment.
        /// </summary>
        public int Id_Elab
        {
            get { return _id_Elab; }
            set
            {
                if (_id_Elab != value)
                {
                    _id_Elab = value;
                }
            }
        }

        public int NRiga
        {
            get { return _nRiga; }
            set
            {
                if (_nRiga != value)
                {
                    _nRiga = value;
                }
            }
        }

        /// <summary>
        /// DateTime is a struct, so a new instance holds DateTime.MinValue here until the property
        /// is set. salva writes whatever value is present.
        /// </summary>
        public DateTime DataElab
        {
            get { return _dataElab; }
            set
            {
                if (_dataElab != value)
                {
                    _dataElab = value;
                }
            }
        }

        public string TipoElab
        {
            get { return _tipoElab; }
            set
            {
                if (_tipoElab != value)
                {
                    _tipoElab = value;
                }
            }
        }

        public string Utente
        {
            get { return _utente; }
            set
            {
                if (_utente != value)
                {
                    _utente = value;
                }
            }
        }

        public string Esito
        {
            get { return _esito; }
            set
            {
                if (_esito != value)
                {
                    _esito = value;
                }
            }
        }

        public string Note
        {
            get { return _note; }
            set
            {
                if (_note != value)
                {
                    _note = value;
                }
            }
        }

        public int CodCategoria
        {
            get { return _codCategoria; }
            set
            {
                if (_codCategoria != value)
                {
                    _codCategoria = value;
                }
            }
        }

        public string DittaBusiness
        {
            get { return _DittaBusiness; }
            set
            {
                if (_DittaBusiness != value)
                {
                    _DittaBusiness = value;
                }
            }
        }

        #endregion

        #endregion

        #region Metodi

        /// <summary>
        /// Copies every field except Id_Elab and NRiga into a new DIFF_log and inserts it, so those
        /// two values are not sent from this object. The method returns true only when Insert
        /// returned more than 0.
        /// </summary>
        public bool salva()
        {
            try
            {
                string NomeMetodo = "SetUtente";
                string chiamante = GetChiamante(NomeClasse, NomeMetodo);


                DB.DIFF_log cdb = new DB.DIFF_log()
                {
                    CodCategoria = this._codCategoria,
                    DataElab = this._dataElab,
                    DittaBusiness = this._DittaBusiness,
                    Esito = this._esito,
                    Note = this._note,
                    TipoElab = this._tipoElab,
                    Utente = this._utente
                };
            
            int r = cdb.Insert();
            return r > 0;
            }
            catch (Exception)
            {
                // Any exception becomes false without reaching the message manager, so a failed
                // save leaves no report from this method.
                return false;
            }
        }

     
        /// <summary>
        /// The DB call takes idLog first and AziendaBusiness second, the reverse of this method's
        /// parameters. The result holds one object for each row the data layer returns, copied
        /// field by field. A null from the data layer gives an empty collection.
        /// </summary>
        public static clsDiff_log_Collection GetByPk(string AziendaBusiness, int idLog)
        {
            string NomeMetodo = "GetByPk";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                DIFF_log_Collection cColl = DIFF_log.GetByPk(idLog,AziendaBusiness);
                clsDiff_log_Collection ccColl = new clsDiff_log_Collection();
                if (cColl != null)
                {
                    foreach (DIFF_log cdb in cColl)
                    {
                        clsDiff_log cRecord = new clsDiff_log();
                        cRecord.DittaBusiness = cdb.DittaBusiness;
                        cRecord.CodCategoria = cdb.CodCategoria;
                        cRecord.DataElab = cdb.DataElab;
                        cRecord.Esito = cdb.Esito;
                        cRecord.Id_Elab = cdb.Id_Elab;
                        cRecord.Note = cdb.Note;
                        cRecord.NRiga = cdb.NRiga;
                        cRecord.TipoElab = cdb.TipoElab;
                        cRecord.Utente = cdb.Utente;
                        ccColl.Add(cRecord);
                    }
                }
                return ccColl;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Errore);
                return null;
            }
        }


        /// <summary>
        /// Copies rows the same way as GetByPk, with Esito passed to DIFF_log.GetByEsito as a third
        /// filter. Null comes back only after a reported exception.
        /// </summary>
        public static clsDiff_log_Collection GetByPkEsito(string AziendaBusiness, int idLog, string Esito)
        {
            string NomeMetodo = "GetByPkEsito";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                DIFF_log_Collection cColl = DIFF_log.GetByEsito( idLog,AziendaBusiness,Esito);
                clsDiff_log_Collection ccColl = new clsDiff_log_Collection();
                if (cColl != null)
                {
                    foreach (DIFF_log cdb in cColl)
                    {
                        clsDiff_log cRecord = new clsDiff_log();
                        cRecord.DittaBusiness = cdb.DittaBusiness;
                        cRecord.CodCategoria = cdb.CodCategoria;
                        cRecord.DataElab = cdb.DataElab;
                        cRecord.Esito = cdb.Esito;
                        cRecord.Id_Elab = cdb.Id_Elab;
                        cRecord.Note = cdb.Note;
                        cRecord.NRiga = cdb.NRiga;
                        cRecord.TipoElab = cdb.TipoElab;
                        cRecord.Utente = cdb.Utente;
                        ccColl.Add(cRecord);
                    }
                }
                return ccColl;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Errore);
                return null;
            }
        }

        


        /// <summary>
        /// Builds a lighter record for each returned row. Only the company, date and id are copied,
        /// and Note is filled with a display label, so every other field keeps its default.
        /// </summary>
        public static clsDiff_log_Collection GetByDataElabDistinct(string AziendaBusiness)
        {
            string NomeMetodo = "GetByDataElabDistinct";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                DIFF_log_Collection cColl = DIFF_log.GetByDataElabDistinct(AziendaBusiness);
                clsDiff_log_Collection ccColl = new clsDiff_log_Collection();
                if (cColl == null)
                {
                    return ccColl; 
                }
                foreach (DIFF_log cdb in cColl)
                    {
                        clsDiff_log cRecord = new clsDiff_log();
                        cRecord.DittaBusiness = cdb.DittaBusiness;
                        cRecord.DataElab = cdb.DataElab;
                        cRecord.Id_Elab = cdb.Id_Elab;
                        // Format "0000" pads the id to at least four digits without cutting longer
                        // ones. For example, 42 gives "0042 | " followed by the date, and 12345
                        // gives "12345 | ". In the dd/MM/yyyy pattern the slashes are replaced by
                        // the current culture's date separator.
                        cRecord.Note = cdb.Id_Elab.ToString("0000") +" | " + cdb.DataElab.ToString("dd/MM/yyyy");
                        ccColl.Add(cRecord);
                    }
                return ccColl;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Errore);
                return null;
            }
        }
     


        #endregion

        #region Collection
        /// <summary>
        /// Nested in clsDiff_log, so outside code refers to it as
        /// clsDiff_log.clsDiff_log_Collection. TotaleRighePerPaginazione is separate from Count,
        /// and the readers here leave it at 0.
        /// </summary>
        [Serializable]
        public class clsDiff_log_Collection : List<clsDiff_log>
        {
            private int _totaleRighePerPaginazione;

            public clsDiff_log_Collection()
            {
            }
            public int TotaleRighePerPaginazione
            {
                get { return _totaleRighePerPaginazione; }
                set { _totaleRighePerPaginazione = value; }
            }
        }
        #endregion
    }
}
