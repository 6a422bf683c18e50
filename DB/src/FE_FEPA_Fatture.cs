/*
 * Maps rows of the FE_FEPA_Fatture table to objects and back, using the pair ie_nome_fattura and
 * ie_id_sdi as the row key. Reads go through GetByDataReader, which runs a command on a connection
 * it opens itself and turns each row into an object with GetByReaderRow, marking it as not new.
 * Writes start with the IsNew flag: Save and GetSaveCommand choose the INSERT or UPDATE command.
 * Both of those run the Verifica length checks first and then fill their parameters from every
 * field through AddParameters. Delete builds only the two key parameters and skips validation.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Text.RegularExpressions;
using Utility;

namespace DB
{
    /// <summary>
    /// Classe di accesso ai dati per il tipo di dati <see cref="FE_FEPA_Fatture"/>
    /// </summary>
    public class FE_FEPA_Fatture : EntityGeneric
    {
        #region Fields

        /// <summary>
        /// Campo per la proprietà ie_nome_fattura
        /// </summary>
        private string _ie_nome_fattura;

        /// <summary>
        /// Campo per la proprietà dittabf
        /// </summary>
        private string _dittabf;

        /// <summary>
        /// Campo per la proprietà ie_id_sdi
        /// </summary>
        private string _ie_id_sdi;

        /// <summary>
        /// Campo per la proprietà ie_codfisc
        /// </summary>
        private string _ie_codfisc;

        /// <summary>
        /// Campo per la proprietà ie_piva
        /// </summary>
        private string _ie_piva;

        /// <summary>
        /// Campo per la proprietà ie_ragSoc
        /// </summary>
        private string _ie_ragSoc;

        /// <summary>
        /// Campo per la proprietà ie_nome
        /// </summary>
        private string _ie_nome;

        /// <summary>
        /// Campo per la proprietà ie_cognome
        /// </summary>
        private string _ie_cognome;

        /// <summary>
        /// Campo per la proprietà ie_contoBus
        /// </summary>
        private int? _ie_contoBus;

        /// <summary>
        /// Campo per la proprietà ie_tipoDoc
        /// </summary>
        private string _ie_tipoDoc;

        /// <summary>
        /// Campo per la proprietà ie_tipoDocBus
        /// </summary>
        private string _ie_tipoDocBus;

        /// <summary>
        /// Campo per la proprietà ie_numDoc
        /// </summary>
        private string _ie_numDoc;

        /// <summary>
        /// Campo per la proprietà ie_numDocBus
        /// </summary>
        private int? _ie_numDocBus;

        /// <summary>
        /// Campo per la proprietà ie_serieBus
        /// </summary>
        private string _ie_serieBus;

        /// <summary>
        /// Campo per la proprietà ie_dataDoc
        /// </summary>
        private DateTime? _ie_dataDoc;

        /// <summary>
        /// Campo per la proprietà ie_numPar
        /// </summary>
        private string _ie_numPar;

        /// <summary>
        /// Campo per la proprietà ie_numParBus
        /// </summary>
        private int? _ie_numParBus;

        /// <summary>
        /// Campo per la proprietà ie_serieParBus
        /// </summary>
        private string _ie_serieParBus;

        /// <summary>
        /// Campo per la proprietà ie_dataPar
        /// </summary>
        private DateTime? _ie_dataPar;

        /// <summary>
        /// Campo per la proprietà ie_totale
        /// </summary>
        private decimal? _ie_totale;

        /// <summary>
        /// Campo per la proprietà ie_dataScarico
        /// </summary>
        private DateTime? _ie_dataScarico;

        /// <summary>
        /// Campo per la proprietà ie_stato
        /// </summary>
        private string _ie_stato;

        /// <summary>
        /// Campo per la proprietà ie_accettatoDaSdi
        /// </summary>
        private string _ie_accettatoDaSdi;

        /// <summary>
        /// Campo per la proprietà ie_file_name
        /// </summary>
        private string _ie_file_name;

        /// <summary>
        /// Campo per la proprietà ie_versTracciato
        /// </summary>
        private string _ie_versTracciato;

        /// <summary>
        /// Campo per la proprietà ie_motivo_rif
        /// </summary>
        private string _ie_motivo_rif;

        /// <summary>
        /// Campo per la proprietà ie_note
        /// </summary>
        private string _ie_note;

        /// <summary>
        /// Campo per la proprietà ie_notificaInviata
        /// </summary>
        private string _ie_notificaInviata;

        /// <summary>
        /// Campo per la proprietà ie_msgIdComm
        /// </summary>
        private string _ie_msgIdComm;

        /// <summary>
        /// Campo per la proprietà ie_uMsgIdPec
        /// </summary>
        private string _ie_uMsgIdPec;

        /// <summary>
        /// Campo per la proprietà ie_legataMano
        /// </summary>
        private string _ie_legataMano;

        /// <summary>
        /// Campo per la proprietà ie_noteManuali
        /// </summary>
        private string _ie_noteManuali;

        /// <summary>
        /// Campo per la proprietà ie_lotto_numFatt
        /// </summary>
        private string _ie_lotto_numFatt;

        /// <summary>
        /// Campo per la proprietà ie_lotto_annoFatt
        /// </summary>
        private short? _ie_lotto_annoFatt;

        /// <summary>
        /// Campo per la proprietà ie_lotto_posizFatt
        /// </summary>
        private short? _ie_lotto_posizFatt;

        /// <summary>
        /// Campo per la proprietà ie_id_provider
        /// </summary>
        private string _ie_id_provider;

        /// <summary>
        /// Campo per la proprietà ie_id_doc_provider
        /// </summary>
        private string _ie_id_doc_provider;

        /// <summary>
        /// Campo per la proprietà ie_anno_protocollo
        /// </summary>
        private int? _ie_anno_protocollo;

        /// <summary>
        /// Campo per la proprietà ie_progr_protocollo
        /// </summary>
        private int? _ie_progr_protocollo;

        /// <summary>
        /// Campo per la proprietà ie_nome_lotto_rif
        /// </summary>
        private string _ie_nome_lotto_rif;

        /// <summary>
        /// Stato dell'oggetto dal caricamento in memoria o dall'ultimo salvataggio
        /// </summary>
        private bool _IsNew;

        #endregion Fields

        #region Properties

        /// <summary>
        /// Corrisponde alla colonna ie_nome_fattura
        /// </summary>
        public string ie_nome_fattura
        {
            // One half of the row key, together with ie_id_sdi. GetByPk filters on these two
            // values, and the UPDATE and DELETE commands use them in their WHERE clauses. Changing
            // this value on a loaded object therefore makes Update and Delete target a different
            // row rather than rename the current one. Verifica limits it to 100 characters.
            get { return _ie_nome_fattura; }
            set { _ie_nome_fattura = value; }
        }

        /// <summary>
        /// Corrisponde alla colonna dittabf
        /// </summary>
        public string dittabf
        {
            // A new object starts with a single space here. GetByReaderRow keeps that space when
            // the loaded column is NULL, so a NULL in the database reads back as " " rather than
            // null. Verifica caps the value at 15 characters.
            get { return _dittabf; }
            set { _dittabf = value; }
        }

        /// <summary>
        /// Corrisponde alla colonna ie_id_sdi
        /// </summary>
        public string ie_id_sdi
        {
            // The second half of the row key, paired with ie_nome_fattura. The UPDATE command only
            // reads it in its WHERE clause and never in its SET list. Verifica allows at most 12
            // characters.
            get { return _ie_id_sdi; }
            set { _ie_id_sdi = value; }
        }

        /// <summary>
        /// Corrisponde alla colonna ie_codfisc
        /// </summary>
        public string ie_codfisc
        {
            // Verifica allows up to 30 characters here, the same limit as ie_piva. With no
            // constructor default, this stays null and is written as DBNull unless it is set or
            // loaded.
            get { return _ie_codfisc; }
            set { _ie_codfisc = value; }
        }

        /// <summary>
        /// Corrisponde alla colonna ie_piva
        /// </summary>
        public string ie_piva
        {
            // Checked by Verifica against a 30-character limit. GetLength reports the same value
            // for the column name "ie_piva".
            get { return _ie_piva; }
            set { _ie_piva = value; }
        }

        /// <summary>
        /// Corrisponde alla colonna ie_ragSoc
        /// </summary>
        public string ie_ragSoc
        {
            // Like ie_nome and ie_cognome, this is limited to 100 characters by Verifica. A
            // 101-character value makes GetInsertCommand and GetUpdateCommand throw before any SQL
            // text is built.
            get { return _ie_ragSoc; }
            set { _ie_ragSoc = value; }
        }

        /// <summary>
        /// Corrisponde alla colonna ie_nome
        /// </summary>
        public string ie_nome
        {
            get { return _ie_nome; }
            set { _ie_nome = value; }
        }

        /// <summary>
        /// Corrisponde alla colonna ie_cognome
        /// </summary>
        public string ie_cognome
        {
            get { return _ie_cognome; }
            set { _ie_cognome = value; }
        }

        /// <summary>
        /// Corrisponde alla colonna ie_contoBus
        /// </summary>
        public int? ie_contoBus
        {
            // The constructor sets this to 0 rather than null, so an insert writes 0 unless the
            // caller assigns null on purpose. NN_ie_contoBus gives the same number as a plain int.
            get { return _ie_contoBus; }
            set { _ie_contoBus = value; }
        }

        /// <summary>
        /// Corrisponde alla colonna ie_tipoDoc
        /// </summary>
        public string ie_tipoDoc
        {
            // Verifica allows up to 5 characters here. The related ie_tipoDocBus allows only 1.
            get { return _ie_tipoDoc; }
            set { _ie_tipoDoc = value; }
        }

        /// <summary>
        /// Corrisponde alla colonna ie_tipoDocBus
        /// </summary>
        public string ie_tipoDocBus
        {
            // Limited to a single character by Verifica. Any longer text, such as "AB", throws
            // when an insert or update command is built.
            get { return _ie_tipoDocBus; }
            set { _ie_tipoDocBus = value; }
        }

        /// <summary>
        /// Corrisponde alla colonna ie_numDoc
        /// </summary>
        public string ie_numDoc
        {
            // The document number is kept as text of up to 50 characters. The separate
            // ie_numDocBus holds a numeric value of type int.
            get { return _ie_numDoc; }
            set { _ie_numDoc = value; }
        }

        /// <summary>
        /// Corrisponde alla colonna ie_numDocBus
        /// </summary>
        public int? ie_numDocBus
        {
            // Defaults to 0 in the constructor and is sent as SqlDbType.Int. A loaded NULL leaves
            // that 0 in place because GetByReaderRow skips DBNull columns.
            get { return _ie_numDocBus; }
            set { _ie_numDocBus = value; }
        }

        /// <summary>
        /// Corrisponde alla colonna ie_serieBus
        /// </summary>
        public string ie_serieBus
        {
            get { return _ie_serieBus; }
            set { _ie_serieBus = value; }
        }

        /// <summary>
        /// Corrisponde alla colonna ie_dataDoc
        /// </summary>
        public DateTime? ie_dataDoc
        {
            // Sent to the database as SqlDbType.DateTime by AddParameters. Null becomes DBNull.
            get { return _ie_dataDoc; }
            set { _ie_dataDoc = value; }
        }

        /// <summary>
        /// Corrisponde alla colonna ie_dataDoc
        /// </summary>
        public string ie_dataDoc_Str
        {
            get
            {
                // Shares the _ie_dataDoc field with ie_dataDoc. The text returned is whatever
                // TnetConvert.ToDataString produces for that value, including for null.
                return TnetConvert.ToDataString(_ie_dataDoc);
            }
            set
            {
                // Writing text here replaces the value seen through ie_dataDoc. The parsing rules
                // are those of TnetConvert.ToDatetimeOrNull.
                _ie_dataDoc = TnetConvert.ToDatetimeOrNull(value);
            }
        }

        /// <summary>
        /// Corrisponde alla colonna ie_numPar
        /// </summary>
        public string ie_numPar
        {
            // Text number of up to 50 characters, as enforced by Verifica. It has no constructor
            // default.
            get { return _ie_numPar; }
            set { _ie_numPar = value; }
        }

        /// <summary>
        /// Corrisponde alla colonna ie_numParBus
        /// </summary>
        public int? ie_numParBus
        {
            // Unlike ie_numDocBus, this has no constructor default. A new object therefore saves
            // it as DBNull, while NN_ie_numParBus still reports 0.
            get { return _ie_numParBus; }
            set { _ie_numParBus = value; }
        }

        /// <summary>
        /// Corrisponde alla colonna ie_serieParBus
        /// </summary>
        public string ie_serieParBus
        {
            // Verifica limits this to one character.
            get { return _ie_serieParBus; }
            set { _ie_serieParBus = value; }
        }

        /// <summary>
        /// Corrisponde alla colonna ie_dataPar
        /// </summary>
        public DateTime? ie_dataPar
        {
            // Has no default, so it stays null for new objects and for rows whose column is NULL.
            get { return _ie_dataPar; }
            set { _ie_dataPar = value; }
        }

        /// <summary>
        /// Corrisponde alla colonna ie_dataPar
        /// </summary>
        public string ie_dataPar_Str
        {
            get
            {
                // Shares _ie_dataPar with ie_dataPar. The formatting is done by
                // TnetConvert.ToDataString.
                return TnetConvert.ToDataString(_ie_dataPar);
            }
            set
            {
                // Replaces the value of ie_dataPar with the result of TnetConvert.ToDatetimeOrNull
                // on the given text.
                _ie_dataPar = TnetConvert.ToDatetimeOrNull(value);
            }
        }

        /// <summary>
        /// Corrisponde alla colonna ie_totale
        /// </summary>
        public decimal? ie_totale
        {
            // Starts at 0 in a new object. AddParameters sends it as SqlDbType.Decimal, and a null
            // value goes out as DBNull.
            get { return _ie_totale; }
            set { _ie_totale = value; }
        }

        /// <summary>
        /// Corrisponde alla colonna ie_dataScarico
        /// </summary>
        public DateTime? ie_dataScarico
        {
            // Has no constructor default. A new object saves DBNull here until a value is
            // assigned.
            get { return _ie_dataScarico; }
            set { _ie_dataScarico = value; }
        }

        /// <summary>
        /// Corrisponde alla colonna ie_dataScarico
        /// </summary>
        public string ie_dataScarico_Str
        {
            get
            {
                // Formats the shared _ie_dataScarico field through TnetConvert.ToDataString.
                return TnetConvert.ToDataString(_ie_dataScarico);
            }
            set
            {
                // Assigning text here changes the value seen through ie_dataScarico as well.
                _ie_dataScarico = TnetConvert.ToDatetimeOrNull(value);
            }
        }

        /// <summary>
        /// Corrisponde alla colonna ie_stato
        /// </summary>
        public string ie_stato
        {
            // A one-character status that starts as "N" in a new object. A NULL column on load
            // also leaves "N", because GetByReaderRow only overwrites non-null columns.
            get { return _ie_stato; }
            set { _ie_stato = value; }
        }

        /// <summary>
        /// Corrisponde alla colonna ie_accettatoDaSdi
        /// </summary>
        public string ie_accettatoDaSdi
        {
            // Same pattern as ie_stato: a one-character flag that defaults to "N" and is capped at
            // 1 character by Verifica.
            get { return _ie_accettatoDaSdi; }
            set { _ie_accettatoDaSdi = value; }
        }

        /// <summary>
        /// Corrisponde alla colonna ie_file_name
        /// </summary>
        public string ie_file_name
        {
            // Verifica allows up to 255 characters here.
            get { return _ie_file_name; }
            set { _ie_file_name = value; }
        }

        /// <summary>
        /// Corrisponde alla colonna ie_versTracciato
        /// </summary>
        public string ie_versTracciato
        {
            // Verifica allows up to 10 characters here.
            get { return _ie_versTracciato; }
            set { _ie_versTracciato = value; }
        }

        /// <summary>
        /// Corrisponde alla colonna ie_motivo_rif
        /// </summary>
        public string ie_motivo_rif
        {
            // Capped at 255 characters by Verifica.
            get { return _ie_motivo_rif; }
            set { _ie_motivo_rif = value; }
        }

        /// <summary>
        /// Corrisponde alla colonna ie_note
        /// </summary>
        public string ie_note
        {
            // The only text column that Verifica does not length-check. GetLength also returns -1
            // for it, so no limit is applied before the value reaches the database.
            get { return _ie_note; }
            set { _ie_note = value; }
        }

        /// <summary>
        /// Corrisponde alla colonna ie_notificaInviata
        /// </summary>
        public string ie_notificaInviata
        {
            // A one-character flag that starts as "N" in new objects.
            get { return _ie_notificaInviata; }
            set { _ie_notificaInviata = value; }
        }

        /// <summary>
        /// Corrisponde alla colonna ie_msgIdComm
        /// </summary>
        public string ie_msgIdComm
        {
            // Verifica allows up to 20 characters here.
            get { return _ie_msgIdComm; }
            set { _ie_msgIdComm = value; }
        }

        /// <summary>
        /// Corrisponde alla colonna ie_uMsgIdPec
        /// </summary>
        public string ie_uMsgIdPec
        {
            // Verifica allows up to 100 characters here.
            get { return _ie_uMsgIdPec; }
            set { _ie_uMsgIdPec = value; }
        }

        /// <summary>
        /// Corrisponde alla colonna ie_legataMano
        /// </summary>
        public string ie_legataMano
        {
            // A one-character flag that starts as "N" and is limited to 1 character by Verifica.
            get { return _ie_legataMano; }
            set { _ie_legataMano = value; }
        }

        /// <summary>
        /// Corrisponde alla colonna ie_noteManuali
        /// </summary>
        public string ie_noteManuali
        {
            // Has the largest limit checked by Verifica, 1000 characters.
            get { return _ie_noteManuali; }
            set { _ie_noteManuali = value; }
        }

        /// <summary>
        /// Corrisponde alla colonna ie_lotto_numFatt
        /// </summary>
        public string ie_lotto_numFatt
        {
            // Starts as a single space rather than null, and keeps that space when the loaded
            // column is NULL. Verifica allows up to 50 characters.
            get { return _ie_lotto_numFatt; }
            set { _ie_lotto_numFatt = value; }
        }

        /// <summary>
        /// Corrisponde alla colonna ie_lotto_annoFatt
        /// </summary>
        public short? ie_lotto_annoFatt
        {
            // A short that defaults to 0 and is sent as SqlDbType.SmallInt. The value read from
            // the database goes through Convert.ToInt16, which throws for numbers outside the
            // short range.
            get { return _ie_lotto_annoFatt; }
            set { _ie_lotto_annoFatt = value; }
        }

        /// <summary>
        /// Corrisponde alla colonna ie_lotto_posizFatt
        /// </summary>
        public short? ie_lotto_posizFatt
        {
            // Same handling as ie_lotto_annoFatt: the default is 0 and the value is sent as
            // SmallInt.
            get { return _ie_lotto_posizFatt; }
            set { _ie_lotto_posizFatt = value; }
        }

        /// <summary>
        /// Corrisponde alla colonna ie_id_provider
        /// </summary>
        public string ie_id_provider
        {
            // Defaults to "PEC", which is exactly the 3-character limit that Verifica enforces for
            // this field. A longer provider code throws when a command is built.
            get { return _ie_id_provider; }
            set { _ie_id_provider = value; }
        }

        /// <summary>
        /// Corrisponde alla colonna ie_id_doc_provider
        /// </summary>
        public string ie_id_doc_provider
        {
            // Verifica allows up to 100 characters here.
            get { return _ie_id_doc_provider; }
            set { _ie_id_doc_provider = value; }
        }

        /// <summary>
        /// Corrisponde alla colonna ie_anno_protocollo
        /// </summary>
        public int? ie_anno_protocollo
        {
            // An int that starts at 0 in new objects. Like ie_progr_protocollo, a NULL column on
            // load keeps that 0.
            get { return _ie_anno_protocollo; }
            set { _ie_anno_protocollo = value; }
        }

        /// <summary>
        /// Corrisponde alla colonna ie_progr_protocollo
        /// </summary>
        public int? ie_progr_protocollo
        {
            // Defaults to 0. It is sent as SqlDbType.Int, or as DBNull when set to null.
            get { return _ie_progr_protocollo; }
            set { _ie_progr_protocollo = value; }
        }

        /// <summary>
        /// Corrisponde alla colonna ie_nome_lotto_rif
        /// </summary>
        public string ie_nome_lotto_rif
        {
            // Has no default and is capped at 100 characters by Verifica.
            get { return _ie_nome_lotto_rif; }
            set { _ie_nome_lotto_rif = value; }
        }

        /// <summary>
        /// Restituisce il valore del campo <see cref="ie_contoBus"/> se valorizzato, altrimenti restituisce 0.
        /// </summary>
        public int NN_ie_contoBus
        {
            get
            {
                try
                {
                    // The nullable value is boxed before conversion. A null box goes to
                    // Convert.ToInt32(object), which returns 0 for null, and a set value such as
                    // 42 comes back as 42.
                    return Convert.ToInt32(_ie_contoBus);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// Restituisce il valore del campo <see cref="ie_numDocBus"/> se valorizzato, altrimenti restituisce 0.
        /// </summary>
        public int NN_ie_numDocBus
        {
            get
            {
                try
                {
                    // Returns the stored number unchanged, or 0 when the field is null, because
                    // Convert.ToInt32 maps a null object to 0.
                    return Convert.ToInt32(_ie_numDocBus);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// Restituisce il valore del campo <see cref="ie_dataDoc"/> se valorizzato, altrimenti restituisce 01/01/1900.
        /// </summary>
        public DateTime NN_ie_dataDoc
        {
            get
            {
                try
                {
                    return Convert.ToDateTime(_ie_dataDoc);
                }
                catch
                {
                    return new DateTime(1900, 1, 1);
                }
            }
        }

        /// <summary>
        /// Restituisce il valore del campo <see cref="ie_numParBus"/> se valorizzato, altrimenti restituisce 0.
        /// </summary>
        public int NN_ie_numParBus
        {
            get
            {
                try
                {
                    // A new object has no value here, since the constructor gives none, yet this
                    // accessor reports 0. Callers cannot use the result to tell an empty field
                    // from a stored 0.
                    return Convert.ToInt32(_ie_numParBus);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// Restituisce il valore del campo <see cref="ie_dataPar"/> se valorizzato, altrimenti restituisce 01/01/1900.
        /// </summary>
        public DateTime NN_ie_dataPar
        {
            get
            {
                try
                {
                    return Convert.ToDateTime(_ie_dataPar);
                }
                catch
                {
                    return new DateTime(1900, 1, 1);
                }
            }
        }

        /// <summary>
        /// Restituisce il valore del campo <see cref="ie_totale"/> se valorizzato, altrimenti restituisce 0.
        /// </summary>
        public decimal NN_ie_totale
        {
            get
            {
                try
                {
                    // Convert.ToDecimal maps a null field to 0m. A stored 12.50 is returned as
                    // 12.50.
                    return Convert.ToDecimal(_ie_totale);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// Restituisce il valore del campo <see cref="ie_dataScarico"/> se valorizzato, altrimenti restituisce 01/01/1900.
        /// </summary>
        public DateTime NN_ie_dataScarico
        {
            get
            {
                try
                {
                    return Convert.ToDateTime(_ie_dataScarico);
                }
                catch
                {
                    return new DateTime(1900, 1, 1);
                }
            }
        }

        /// <summary>
        /// Restituisce il valore del campo <see cref="ie_lotto_annoFatt"/> se valorizzato, altrimenti restituisce 0.
        /// </summary>
        public short NN_ie_lotto_annoFatt
        {
            get
            {
                try
                {
                    // Convert.ToInt16 on a null box returns 0, so an empty field reads as 0, the
                    // same as the constructor default.
                    return Convert.ToInt16(_ie_lotto_annoFatt);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// Restituisce il valore del campo <see cref="ie_lotto_posizFatt"/> se valorizzato, altrimenti restituisce 0.
        /// </summary>
        public short NN_ie_lotto_posizFatt
        {
            get
            {
                try
                {
                    // Returns the stored short, or 0 for an empty field.
                    return Convert.ToInt16(_ie_lotto_posizFatt);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// Restituisce il valore del campo <see cref="ie_anno_protocollo"/> se valorizzato, altrimenti restituisce 0.
        /// </summary>
        public int NN_ie_anno_protocollo
        {
            get
            {
                try
                {
                    // An empty field and a stored 0 both give 0 here.
                    return Convert.ToInt32(_ie_anno_protocollo);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// Restituisce il valore del campo <see cref="ie_progr_protocollo"/> se valorizzato, altrimenti restituisce 0.
        /// </summary>
        public int NN_ie_progr_protocollo
        {
            get
            {
                try
                {
                    // Follows the same null-to-0 rule as NN_ie_anno_protocollo.
                    return Convert.ToInt32(_ie_progr_protocollo);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// Restituisce true se l'oggetto non deriva da un caricamento, ovvero l'oggetto rappresenta un nuovo record
        /// </summary>
        public bool IsNew
        {
            // The constructor sets this to true and GetByReaderRow sets it to false. Save and
            // GetSaveCommand branch on it to choose INSERT or UPDATE. Setting it by hand changes
            // which command they build.
            get { return _IsNew; }
            set { _IsNew = value; }
        }

        #endregion Properties

        #region Constructors

        /// <summary>
        /// Crea una nuova istanza di <see cref="FE_FEPA_Fatture"/>
        /// </summary>
        public FE_FEPA_Fatture()
        {
            // A freshly built object counts as new, so Save on it runs an INSERT. GetByReaderRow
            // reuses this constructor and then clears the flag.
            _IsNew = true;
            // The defaults set below act both as values for new rows and as the values that remain
            // when a loaded column is NULL. GetByReaderRow never overwrites a field from a DBNull
            // column.
            _dittabf = " ";
            _ie_contoBus = 0;
            _ie_numDocBus = 0;
            _ie_totale = 0;
            // Each of the four one-character flags starts as "N", which fits the 1-character limit
            // checked in Verifica.
            _ie_stato = "N";
            _ie_accettatoDaSdi = "N";
            _ie_notificaInviata = "N";
            _ie_legataMano = "N";
            _ie_lotto_numFatt = " ";
            _ie_lotto_annoFatt = 0;
            _ie_lotto_posizFatt = 0;
            // The default provider text has exactly 3 characters, the maximum Verifica allows for
            // this field.
            _ie_id_provider = "PEC";
            _ie_anno_protocollo = 0;
            _ie_progr_protocollo = 0;
        }

        #endregion Constructors

        #region Methods

        /// <summary>
        /// Legge i dati dalla fonte dati e li usa per inizializzare un oggetto <see cref="FE_FEPA_Fatture"/>
        /// </summary>
        /// <param name="rd">Risorsa dati da cui leggere</param>
        /// <returns>Oggetto inizializzato con i dati ottenuti dalla risorsa dati</returns>
        private static FE_FEPA_Fatture GetByReaderRow(SqlDataReader rd)
        {
            // Starting from the constructor means a NULL column leaves the constructor default
            // rather than null. For example, a NULL ie_stato reads back as "N" and a NULL dittabf
            // reads back as " ".
            FE_FEPA_Fatture obj = new FE_FEPA_Fatture();

            // Every column is read by name. The result set must therefore contain all 40 column
            // names, or the SqlDataReader indexer throws for the missing one. Extra columns are
            // ignored.
            if (rd["ie_nome_fattura"] != System.DBNull.Value)
                obj.ie_nome_fattura = Convert.ToString(rd["ie_nome_fattura"]);

            if (rd["dittabf"] != System.DBNull.Value)
                obj.dittabf = Convert.ToString(rd["dittabf"]);

            if (rd["ie_id_sdi"] != System.DBNull.Value)
                obj.ie_id_sdi = Convert.ToString(rd["ie_id_sdi"]);

            if (rd["ie_codfisc"] != System.DBNull.Value)
                obj.ie_codfisc = Convert.ToString(rd["ie_codfisc"]);

            if (rd["ie_piva"] != System.DBNull.Value)
                obj.ie_piva = Convert.ToString(rd["ie_piva"]);

            if (rd["ie_ragSoc"] != System.DBNull.Value)
                obj.ie_ragSoc = Convert.ToString(rd["ie_ragSoc"]);

            if (rd["ie_nome"] != System.DBNull.Value)
                obj.ie_nome = Convert.ToString(rd["ie_nome"]);

            if (rd["ie_cognome"] != System.DBNull.Value)
                obj.ie_cognome = Convert.ToString(rd["ie_cognome"]);

            // Convert.ToInt32 accepts any numeric column type and throws if the stored number does
            // not fit in an int. That error is then wrapped by GetByDataReader.
            if (rd["ie_contoBus"] != System.DBNull.Value)
                obj.ie_contoBus = Convert.ToInt32(rd["ie_contoBus"]);

            if (rd["ie_tipoDoc"] != System.DBNull.Value)
                obj.ie_tipoDoc = Convert.ToString(rd["ie_tipoDoc"]);

            if (rd["ie_tipoDocBus"] != System.DBNull.Value)
                obj.ie_tipoDocBus = Convert.ToString(rd["ie_tipoDocBus"]);

            if (rd["ie_numDoc"] != System.DBNull.Value)
                obj.ie_numDoc = Convert.ToString(rd["ie_numDoc"]);

            if (rd["ie_numDocBus"] != System.DBNull.Value)
                obj.ie_numDocBus = Convert.ToInt32(rd["ie_numDocBus"]);

            if (rd["ie_serieBus"] != System.DBNull.Value)
                obj.ie_serieBus = Convert.ToString(rd["ie_serieBus"]);

            // Assigns through the ie_dataDoc property, which also changes what ie_dataDoc_Str
            // returns.
            if (rd["ie_dataDoc"] != System.DBNull.Value)
                obj.ie_dataDoc = Convert.ToDateTime(rd["ie_dataDoc"]);

            if (rd["ie_numPar"] != System.DBNull.Value)
                obj.ie_numPar = Convert.ToString(rd["ie_numPar"]);

            if (rd["ie_numParBus"] != System.DBNull.Value)
                obj.ie_numParBus = Convert.ToInt32(rd["ie_numParBus"]);

            if (rd["ie_serieParBus"] != System.DBNull.Value)
                obj.ie_serieParBus = Convert.ToString(rd["ie_serieParBus"]);

            if (rd["ie_dataPar"] != System.DBNull.Value)
                obj.ie_dataPar = Convert.ToDateTime(rd["ie_dataPar"]);

            if (rd["ie_totale"] != System.DBNull.Value)
                obj.ie_totale = Convert.ToDecimal(rd["ie_totale"]);

            if (rd["ie_dataScarico"] != System.DBNull.Value)
                obj.ie_dataScarico = Convert.ToDateTime(rd["ie_dataScarico"]);

            if (rd["ie_stato"] != System.DBNull.Value)
                obj.ie_stato = Convert.ToString(rd["ie_stato"]);

            if (rd["ie_accettatoDaSdi"] != System.DBNull.Value)
                obj.ie_accettatoDaSdi = Convert.ToString(rd["ie_accettatoDaSdi"]);

            if (rd["ie_file_name"] != System.DBNull.Value)
                obj.ie_file_name = Convert.ToString(rd["ie_file_name"]);

            if (rd["ie_versTracciato"] != System.DBNull.Value)
                obj.ie_versTracciato = Convert.ToString(rd["ie_versTracciato"]);

            if (rd["ie_motivo_rif"] != System.DBNull.Value)
                obj.ie_motivo_rif = Convert.ToString(rd["ie_motivo_rif"]);

            if (rd["ie_note"] != System.DBNull.Value)
                obj.ie_note = Convert.ToString(rd["ie_note"]);

            if (rd["ie_notificaInviata"] != System.DBNull.Value)
                obj.ie_notificaInviata = Convert.ToString(rd["ie_notificaInviata"]);

            if (rd["ie_msgIdComm"] != System.DBNull.Value)
                obj.ie_msgIdComm = Convert.ToString(rd["ie_msgIdComm"]);

            if (rd["ie_uMsgIdPec"] != System.DBNull.Value)
                obj.ie_uMsgIdPec = Convert.ToString(rd["ie_uMsgIdPec"]);

            if (rd["ie_legataMano"] != System.DBNull.Value)
                obj.ie_legataMano = Convert.ToString(rd["ie_legataMano"]);

            if (rd["ie_noteManuali"] != System.DBNull.Value)
                obj.ie_noteManuali = Convert.ToString(rd["ie_noteManuali"]);

            if (rd["ie_lotto_numFatt"] != System.DBNull.Value)
                obj.ie_lotto_numFatt = Convert.ToString(rd["ie_lotto_numFatt"]);

            // The two lot fields are read with Convert.ToInt16 to match their short properties.
            if (rd["ie_lotto_annoFatt"] != System.DBNull.Value)
                obj.ie_lotto_annoFatt = Convert.ToInt16(rd["ie_lotto_annoFatt"]);

            if (rd["ie_lotto_posizFatt"] != System.DBNull.Value)
                obj.ie_lotto_posizFatt = Convert.ToInt16(rd["ie_lotto_posizFatt"]);

            if (rd["ie_id_provider"] != System.DBNull.Value)
                obj.ie_id_provider = Convert.ToString(rd["ie_id_provider"]);

            if (rd["ie_id_doc_provider"] != System.DBNull.Value)
                obj.ie_id_doc_provider = Convert.ToString(rd["ie_id_doc_provider"]);

            if (rd["ie_anno_protocollo"] != System.DBNull.Value)
                obj.ie_anno_protocollo = Convert.ToInt32(rd["ie_anno_protocollo"]);

            if (rd["ie_progr_protocollo"] != System.DBNull.Value)
                obj.ie_progr_protocollo = Convert.ToInt32(rd["ie_progr_protocollo"]);

            if (rd["ie_nome_lotto_rif"] != System.DBNull.Value)
                obj.ie_nome_lotto_rif = Convert.ToString(rd["ie_nome_lotto_rif"]);

            // Clearing the flag here makes a later Save on a loaded object run an UPDATE keyed on
            // the loaded ie_nome_fattura and ie_id_sdi.
            obj.IsNew = false;
            return obj;
        }

        /// <summary>
        /// Restituisce una collezione di tipo <see cref="FE_FEPA_Fatture_Collection"/> di tutti gli elementi
        /// </summary>
        public static FE_FEPA_Fatture_Collection GetAllCollection()
        {
            // The query returns rows in no guaranteed order. The command has no connection yet;
            // GetByDataReader attaches one.
            SqlCommand cmd = new SqlCommand(
                "SELECT * " +
                "FROM FE_FEPA_Fatture ");
            return GetByDataReader(cmd);
        }

        /// <summary>
        /// Restituisce una collezione di tipo <see cref="FE_FEPA_Fatture_Collection"/> di tutti gli elementi
        /// </summary>
        /// <param name="ColsOrder">colonne di ordinamento</param>
        public static FE_FEPA_Fatture_Collection GetAllCollection_Ord(String ColsOrder)
        {
            // ColsOrder is pasted directly into the SQL text, so it is passed through
            // VerificaOrdinamento first. A value that fails that check throws ArgumentException
            // before any connection is opened.
            SqlCommand cmd = new SqlCommand(
                "SELECT * FROM FE_FEPA_Fatture " +
                "ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
            return GetByDataReader(cmd);
        }

        /// <summary>
        /// Restituisce un DataTable di tutti gli elementi
        /// </summary>
        public static DataTable GetAllDatatable()
        {
            // Returns whatever TnetSql.ExecuteReader builds from the query. No GetByReaderRow
            // mapping is involved, so the table keeps the raw database values, including DBNull.
            return TnetSql.ExecuteReader("SELECT * FROM FE_FEPA_Fatture");
        }

        /// <summary>
        /// Restituisce un DataTable di tutti gli elementi
        /// </summary>
        /// <param name="ColsOrder">colonne di ordinamento</param>
        public static DataTable GetAllDatatable_Ord(String ColsOrder)
        {
            // Concatenates the checked ordering text into the statement, as GetAllCollection_Ord
            // does, but returns a DataTable instead of objects.
            String SQL = "SELECT * FROM FE_FEPA_Fatture" +
                          " ORDER BY " + VerificaOrdinamento(ColsOrder) + " ";
            return TnetSql.ExecuteReader(SQL);
        }

        /// <summary>
        /// Verifica che le colonne di ordinamento contengano solo nomi di colonna, virgole e direzioni di ordinamento
        /// </summary>
        /// <param name="ColsOrder">colonne di ordinamento</param>
        private static String VerificaOrdinamento(String ColsOrder)
        {
            // Null or empty text skips the pattern check and is returned as is. Anything else must
            // match TnetSql.ORDINAMENTO_COLONNE, ignoring case, or an ArgumentException is thrown.
            if (!string.IsNullOrEmpty(ColsOrder) && !Regex.IsMatch(ColsOrder, TnetSql.ORDINAMENTO_COLONNE, RegexOptions.IgnoreCase))
                throw new ArgumentException("Colonne di ordinamento non valide");
            // The text is returned unchanged, with no quoting or trimming, so the caller's exact
            // string ends up after ORDER BY.
            return ColsOrder;
        }

        /// <summary>
        /// Restituisce una collezione di tipo <see cref="FE_FEPA_Fatture_Collection"/> di tutti gli elementi
        /// </summary>
        /// <param name="cmd">Istruzione sql da eseguire</param>
        public static FE_FEPA_Fatture_Collection GetByDataReader(SqlCommand cmd)
        {
            // An empty result set returns this collection with no items rather than null.
            FE_FEPA_Fatture_Collection coll = new FE_FEPA_Fatture_Collection();
            // Each call opens its own connection from TnetSql.ConnectionString. Any connection
            // already set on cmd is replaced.
            SqlConnection conn = new SqlConnection(TnetSql.ConnectionString);
            SqlDataReader rd = null;
            cmd.Connection = conn;
            // The connection is opened before the try block, so the finally that closes it only
            // covers failures from ExecuteReader onward.
            conn.Open();

            // Ensures the paging total is read only once, from the first row, even though the
            // reader loops over all rows.
            Boolean first = true;
            try
            {
                rd = cmd.ExecuteReader();
                while (rd.Read())
                {
                    if (first)
                    {
                        first = false;
                        try
                        {
                            // The cast is an unboxing, so it works only when the column holds an
                            // Int32. A missing totaleRigheQuery column, a bigint value or DBNull
                            // all throw here. The empty catch then swallows that, leaving
                            // TotaleRighePerPaginazione as the collection had it.
                            coll.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
                        }
                        catch { }
                    }
                    // Every row, including the first one used for the total, becomes one item, so
                    // the collection count equals the number of rows read.
                    coll.Add(GetByReaderRow(rd));
                }
            }
            catch (System.Data.SqlClient.SqlException sqlex)
            {
                // Both handlers rethrow as a plain Exception with the same message and the
                // original as InnerException. Callers that need the SqlException must look at
                // InnerException, since it is no longer the outer type.
                throw new Exception(sqlex.Message, sqlex);
            }
            catch (Exception ex)
            {
                // This also catches conversion errors raised inside GetByReaderRow and wraps them
                // in the same way.
                throw new Exception(ex.Message, ex);
            }
            finally
            {
                // The reader stays null if ExecuteReader itself threw, hence the null check before
                // Close.
                if (rd != null && rd.IsClosed == false)
                    rd.Close();
                // The connection is closed and disposed on every path after the try, including
                // when an exception is rethrown.
                conn.Close();
                conn.Dispose();
            }
            // The returned objects are detached from the database; the reader and connection are
            // already closed at this point.
            return coll;
        }

        /// <summary>
        /// Restituisce l'elemento <see cref="FE_FEPA_Fatture"/> corrispondente alla chiave primaria, oppure null
        /// </summary>
        /// <param name="par_ie_nome_fattura">Valore del campo ie_nome_fattura</param>
        /// <param name="par_ie_id_sdi">Valore del campo ie_id_sdi</param>
        public static FE_FEPA_Fatture GetByPk(Object par_ie_nome_fattura, Object par_ie_id_sdi)
        {
            // Delegates the lookup to FE_FEPA_Fatture_Query. Its filter building and SQL are
            // defined there, not in this class.
            FE_FEPA_Fatture_Query q = new FE_FEPA_Fatture_Query();

            // The key values are passed as objects, so the caller can hand over any value that
            // AddWhereUguale accepts for these columns.
            q.AddWhereUguale("ie_nome_fattura", par_ie_nome_fattura);

            q.AddWhereUguale("ie_id_sdi", par_ie_id_sdi);

            FE_FEPA_Fatture_Collection coll = q.GetCollection();

            // Only the first match is returned. If the filter ever matched several rows, the rest
            // are dropped, and no match gives null rather than an exception.
            if (coll.Count > 0)
                return coll[0];
            else
                return null;
        }

        /// <summary>
        /// Aggiorna ogni possibile parametro del comando, utilizzando gli attributi dell'oggetto
        /// </summary>
        /// <param name="cmd">
        /// Comando SQL di tipo <see cref="SqlCommand"/>
        /// </param>
        private void AddParameters(SqlCommand cmd)
        {
            // Adds one parameter for each of the 40 columns, whether or not the command text uses
            // it. The UPDATE uses all 40: 38 in SET and 2 in WHERE.
            SqlParameter objParam;

            // Reference-type fields send DBNull when null. An empty string is sent as an empty
            // string, not as NULL.
            if (_ie_nome_fattura == null)
                objParam = new SqlParameter("@ie_nome_fattura", System.DBNull.Value);
            else
                objParam = new SqlParameter("@ie_nome_fattura", _ie_nome_fattura);
            // Setting SqlDbType after construction fixes the type even when the value is DBNull,
            // where it could not be inferred from the value.
            objParam.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(objParam);

            if (_dittabf == null)
                objParam = new SqlParameter("@dittabf", System.DBNull.Value);
            else
                objParam = new SqlParameter("@dittabf", _dittabf);
            objParam.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(objParam);

            if (_ie_id_sdi == null)
                objParam = new SqlParameter("@ie_id_sdi", System.DBNull.Value);
            else
                objParam = new SqlParameter("@ie_id_sdi", _ie_id_sdi);
            objParam.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(objParam);

            if (_ie_codfisc == null)
                objParam = new SqlParameter("@ie_codfisc", System.DBNull.Value);
            else
                objParam = new SqlParameter("@ie_codfisc", _ie_codfisc);
            objParam.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(objParam);

            if (_ie_piva == null)
                objParam = new SqlParameter("@ie_piva", System.DBNull.Value);
            else
                objParam = new SqlParameter("@ie_piva", _ie_piva);
            objParam.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(objParam);

            if (_ie_ragSoc == null)
                objParam = new SqlParameter("@ie_ragSoc", System.DBNull.Value);
            else
                objParam = new SqlParameter("@ie_ragSoc", _ie_ragSoc);
            objParam.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(objParam);

            if (_ie_nome == null)
                objParam = new SqlParameter("@ie_nome", System.DBNull.Value);
            else
                objParam = new SqlParameter("@ie_nome", _ie_nome);
            objParam.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(objParam);

            if (_ie_cognome == null)
                objParam = new SqlParameter("@ie_cognome", System.DBNull.Value);
            else
                objParam = new SqlParameter("@ie_cognome", _ie_cognome);
            objParam.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(objParam);

            // Nullable fields are tested with HasValue; a value is sent only when one is present.
            if (!_ie_contoBus.HasValue)
                objParam = new SqlParameter("@ie_contoBus", System.DBNull.Value);
            else
                objParam = new SqlParameter("@ie_contoBus", _ie_contoBus);
            objParam.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(objParam);

            if (_ie_tipoDoc == null)
                objParam = new SqlParameter("@ie_tipoDoc", System.DBNull.Value);
            else
                objParam = new SqlParameter("@ie_tipoDoc", _ie_tipoDoc);
            objParam.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(objParam);

            if (_ie_tipoDocBus == null)
                objParam = new SqlParameter("@ie_tipoDocBus", System.DBNull.Value);
            else
                objParam = new SqlParameter("@ie_tipoDocBus", _ie_tipoDocBus);
            objParam.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(objParam);

            if (_ie_numDoc == null)
                objParam = new SqlParameter("@ie_numDoc", System.DBNull.Value);
            else
                objParam = new SqlParameter("@ie_numDoc", _ie_numDoc);
            objParam.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(objParam);

            if (!_ie_numDocBus.HasValue)
                objParam = new SqlParameter("@ie_numDocBus", System.DBNull.Value);
            else
                objParam = new SqlParameter("@ie_numDocBus", _ie_numDocBus);
            objParam.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(objParam);

            if (_ie_serieBus == null)
                objParam = new SqlParameter("@ie_serieBus", System.DBNull.Value);
            else
                objParam = new SqlParameter("@ie_serieBus", _ie_serieBus);
            objParam.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(objParam);

            if (!_ie_dataDoc.HasValue)
                objParam = new SqlParameter("@ie_dataDoc", System.DBNull.Value);
            else
                objParam = new SqlParameter("@ie_dataDoc", _ie_dataDoc);
            // The three date fields are sent with SqlDbType.DateTime.
            objParam.SqlDbType = System.Data.SqlDbType.DateTime;
            cmd.Parameters.Add(objParam);

            if (_ie_numPar == null)
                objParam = new SqlParameter("@ie_numPar", System.DBNull.Value);
            else
                objParam = new SqlParameter("@ie_numPar", _ie_numPar);
            objParam.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(objParam);

            if (!_ie_numParBus.HasValue)
                objParam = new SqlParameter("@ie_numParBus", System.DBNull.Value);
            else
                objParam = new SqlParameter("@ie_numParBus", _ie_numParBus);
            objParam.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(objParam);

            if (_ie_serieParBus == null)
                objParam = new SqlParameter("@ie_serieParBus", System.DBNull.Value);
            else
                objParam = new SqlParameter("@ie_serieParBus", _ie_serieParBus);
            objParam.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(objParam);

            if (!_ie_dataPar.HasValue)
                objParam = new SqlParameter("@ie_dataPar", System.DBNull.Value);
            else
                objParam = new SqlParameter("@ie_dataPar", _ie_dataPar);
            objParam.SqlDbType = System.Data.SqlDbType.DateTime;
            cmd.Parameters.Add(objParam);

            if (!_ie_totale.HasValue)
                objParam = new SqlParameter("@ie_totale", System.DBNull.Value);
            else
                objParam = new SqlParameter("@ie_totale", _ie_totale);
            // Sent as SqlDbType.Decimal with the precision and scale SqlParameter derives by
            // default, since none are set here.
            objParam.SqlDbType = System.Data.SqlDbType.Decimal;
            cmd.Parameters.Add(objParam);

            if (!_ie_dataScarico.HasValue)
                objParam = new SqlParameter("@ie_dataScarico", System.DBNull.Value);
            else
                objParam = new SqlParameter("@ie_dataScarico", _ie_dataScarico);
            objParam.SqlDbType = System.Data.SqlDbType.DateTime;
            cmd.Parameters.Add(objParam);

            if (_ie_stato == null)
                objParam = new SqlParameter("@ie_stato", System.DBNull.Value);
            else
                objParam = new SqlParameter("@ie_stato", _ie_stato);
            objParam.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(objParam);

            if (_ie_accettatoDaSdi == null)
                objParam = new SqlParameter("@ie_accettatoDaSdi", System.DBNull.Value);
            else
                objParam = new SqlParameter("@ie_accettatoDaSdi", _ie_accettatoDaSdi);
            objParam.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(objParam);

            if (_ie_file_name == null)
                objParam = new SqlParameter("@ie_file_name", System.DBNull.Value);
            else
                objParam = new SqlParameter("@ie_file_name", _ie_file_name);
            objParam.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(objParam);

            if (_ie_versTracciato == null)
                objParam = new SqlParameter("@ie_versTracciato", System.DBNull.Value);
            else
                objParam = new SqlParameter("@ie_versTracciato", _ie_versTracciato);
            objParam.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(objParam);

            if (_ie_motivo_rif == null)
                objParam = new SqlParameter("@ie_motivo_rif", System.DBNull.Value);
            else
                objParam = new SqlParameter("@ie_motivo_rif", _ie_motivo_rif);
            objParam.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(objParam);

            if (_ie_note == null)
                objParam = new SqlParameter("@ie_note", System.DBNull.Value);
            else
                objParam = new SqlParameter("@ie_note", _ie_note);
            objParam.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(objParam);

            if (_ie_notificaInviata == null)
                objParam = new SqlParameter("@ie_notificaInviata", System.DBNull.Value);
            else
                objParam = new SqlParameter("@ie_notificaInviata", _ie_notificaInviata);
            objParam.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(objParam);

            if (_ie_msgIdComm == null)
                objParam = new SqlParameter("@ie_msgIdComm", System.DBNull.Value);
            else
                objParam = new SqlParameter("@ie_msgIdComm", _ie_msgIdComm);
            objParam.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(objParam);

            if (_ie_uMsgIdPec == null)
                objParam = new SqlParameter("@ie_uMsgIdPec", System.DBNull.Value);
            else
                objParam = new SqlParameter("@ie_uMsgIdPec", _ie_uMsgIdPec);
            objParam.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(objParam);

            if (_ie_legataMano == null)
                objParam = new SqlParameter("@ie_legataMano", System.DBNull.Value);
            else
                objParam = new SqlParameter("@ie_legataMano", _ie_legataMano);
            objParam.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(objParam);

            if (_ie_noteManuali == null)
                objParam = new SqlParameter("@ie_noteManuali", System.DBNull.Value);
            else
                objParam = new SqlParameter("@ie_noteManuali", _ie_noteManuali);
            objParam.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(objParam);

            if (_ie_lotto_numFatt == null)
                objParam = new SqlParameter("@ie_lotto_numFatt", System.DBNull.Value);
            else
                objParam = new SqlParameter("@ie_lotto_numFatt", _ie_lotto_numFatt);
            objParam.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(objParam);

            if (!_ie_lotto_annoFatt.HasValue)
                objParam = new SqlParameter("@ie_lotto_annoFatt", System.DBNull.Value);
            else
                objParam = new SqlParameter("@ie_lotto_annoFatt", _ie_lotto_annoFatt);
            // The two short lot fields map to SmallInt, matching the Convert.ToInt16 used when
            // reading them back.
            objParam.SqlDbType = System.Data.SqlDbType.SmallInt;
            cmd.Parameters.Add(objParam);

            if (!_ie_lotto_posizFatt.HasValue)
                objParam = new SqlParameter("@ie_lotto_posizFatt", System.DBNull.Value);
            else
                objParam = new SqlParameter("@ie_lotto_posizFatt", _ie_lotto_posizFatt);
            objParam.SqlDbType = System.Data.SqlDbType.SmallInt;
            cmd.Parameters.Add(objParam);

            if (_ie_id_provider == null)
                objParam = new SqlParameter("@ie_id_provider", System.DBNull.Value);
            else
                objParam = new SqlParameter("@ie_id_provider", _ie_id_provider);
            objParam.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(objParam);

            if (_ie_id_doc_provider == null)
                objParam = new SqlParameter("@ie_id_doc_provider", System.DBNull.Value);
            else
                objParam = new SqlParameter("@ie_id_doc_provider", _ie_id_doc_provider);
            objParam.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(objParam);

            if (!_ie_anno_protocollo.HasValue)
                objParam = new SqlParameter("@ie_anno_protocollo", System.DBNull.Value);
            else
                objParam = new SqlParameter("@ie_anno_protocollo", _ie_anno_protocollo);
            objParam.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(objParam);

            if (!_ie_progr_protocollo.HasValue)
                objParam = new SqlParameter("@ie_progr_protocollo", System.DBNull.Value);
            else
                objParam = new SqlParameter("@ie_progr_protocollo", _ie_progr_protocollo);
            objParam.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(objParam);

            if (_ie_nome_lotto_rif == null)
                objParam = new SqlParameter("@ie_nome_lotto_rif", System.DBNull.Value);
            else
                objParam = new SqlParameter("@ie_nome_lotto_rif", _ie_nome_lotto_rif);
            objParam.SqlDbType = System.Data.SqlDbType.VarChar;
            // Parameter names here must match the @names in the INSERT and UPDATE text. Adding a
            // column means updating this method, both statements, GetByReaderRow, Verifica,
            // GetLength and Columns together.
            cmd.Parameters.Add(objParam);

        }
        #endregion Methods

        #region Public Methods

        /// <summary>
        /// Restituisce un comando già inizializzato per l'inserimento di un record
        /// </summary>
        public SqlCommand GetInsertCommand()
        {
            // Validation runs before anything is built. An over-long field throws here, and no
            // command is returned.
            Verifica();

            SqlCommand cmd = new SqlCommand();
            // Fills the parameters from the object's current values. Changes made to the object
            // after this call do not reach the returned command.
            AddParameters(cmd);
            // The column list and the VALUES list follow the same order, one @parameter per
            // column, for all 40 columns.
            cmd.CommandText =
                "INSERT INTO FE_FEPA_Fatture(" +
                    "ie_nome_fattura, " +
                    "dittabf, " +
                    "ie_id_sdi, " +
                    "ie_codfisc, " +
                    "ie_piva, " +
                    "ie_ragSoc, " +
                    "ie_nome, " +
                    "ie_cognome, " +
                    "ie_contoBus, " +
                    "ie_tipoDoc, " +
                    "ie_tipoDocBus, " +
                    "ie_numDoc, " +
                    "ie_numDocBus, " +
                    "ie_serieBus, " +
                    "ie_dataDoc, " +
                    "ie_numPar, " +
                    "ie_numParBus, " +
                    "ie_serieParBus, " +
                    "ie_dataPar, " +
                    "ie_totale, " +
                    "ie_dataScarico, " +
                    "ie_stato, " +
                    "ie_accettatoDaSdi, " +
                    "ie_file_name, " +
                    "ie_versTracciato, " +
                    "ie_motivo_rif, " +
                    "ie_note, " +
                    "ie_notificaInviata, " +
                    "ie_msgIdComm, " +
                    "ie_uMsgIdPec, " +
                    "ie_legataMano, " +
                    "ie_noteManuali, " +
                    "ie_lotto_numFatt, " +
                    "ie_lotto_annoFatt, " +
                    "ie_lotto_posizFatt, " +
                    "ie_id_provider, " +
                    "ie_id_doc_provider, " +
                    "ie_anno_protocollo, " +
                    "ie_progr_protocollo, " +
                    "ie_nome_lotto_rif" +
                ") VALUES (" +
                    "@ie_nome_fattura, " +
                    "@dittabf, " +
                    "@ie_id_sdi, " +
                    "@ie_codfisc, " +
                    "@ie_piva, " +
                    "@ie_ragSoc, " +
                    "@ie_nome, " +
                    "@ie_cognome, " +
                    "@ie_contoBus, " +
                    "@ie_tipoDoc, " +
                    "@ie_tipoDocBus, " +
                    "@ie_numDoc, " +
                    "@ie_numDocBus, " +
                    "@ie_serieBus, " +
                    "@ie_dataDoc, " +
                    "@ie_numPar, " +
                    "@ie_numParBus, " +
                    "@ie_serieParBus, " +
                    "@ie_dataPar, " +
                    "@ie_totale, " +
                    "@ie_dataScarico, " +
                    "@ie_stato, " +
                    "@ie_accettatoDaSdi, " +
                    "@ie_file_name, " +
                    "@ie_versTracciato, " +
                    "@ie_motivo_rif, " +
                    "@ie_note, " +
                    "@ie_notificaInviata, " +
                    "@ie_msgIdComm, " +
                    "@ie_uMsgIdPec, " +
                    "@ie_legataMano, " +
                    "@ie_noteManuali, " +
                    "@ie_lotto_numFatt, " +
                    "@ie_lotto_annoFatt, " +
                    "@ie_lotto_posizFatt, " +
                    "@ie_id_provider, " +
                    "@ie_id_doc_provider, " +
                    "@ie_anno_protocollo, " +
                    "@ie_progr_protocollo, " +
                    "@ie_nome_lotto_rif" +
                ")";
            // The command has no connection. The caller, or TnetSql.ExecuteNonQuery in Insert,
            // decides where and how it runs.
            return cmd;
        }

        /// <summary>
        /// Inserisce un nuovo record della corrente istanza <see cref="FE_FEPA_Fatture"/>
        /// </summary>
        public int Insert()
        {
            // Returns the value from TnetSql.ExecuteNonQuery. It does not change IsNew.
            return TnetSql.ExecuteNonQuery(GetInsertCommand());
        }

        /// <summary>
        /// Restituisce un comando già inizializzato per l'aggiornamento di un record
        /// </summary>
        public SqlCommand GetUpdateCommand()
        {
            // The same length checks as for an insert apply before the UPDATE is built.
            Verifica();

            SqlCommand cmd = new SqlCommand();
            AddParameters(cmd);
            // The key columns appear only in WHERE, so this statement can never change
            // ie_nome_fattura or ie_id_sdi. Editing them on the object redirects the update to
            // whatever row carries the new key, if any.
            cmd.CommandText =
                "UPDATE FE_FEPA_Fatture SET " +
                    "dittabf = @dittabf, " +
                    "ie_codfisc = @ie_codfisc, " +
                    "ie_piva = @ie_piva, " +
                    "ie_ragSoc = @ie_ragSoc, " +
                    "ie_nome = @ie_nome, " +
                    "ie_cognome = @ie_cognome, " +
                    "ie_contoBus = @ie_contoBus, " +
                    "ie_tipoDoc = @ie_tipoDoc, " +
                    "ie_tipoDocBus = @ie_tipoDocBus, " +
                    "ie_numDoc = @ie_numDoc, " +
                    "ie_numDocBus = @ie_numDocBus, " +
                    "ie_serieBus = @ie_serieBus, " +
                    "ie_dataDoc = @ie_dataDoc, " +
                    "ie_numPar = @ie_numPar, " +
                    "ie_numParBus = @ie_numParBus, " +
                    "ie_serieParBus = @ie_serieParBus, " +
                    "ie_dataPar = @ie_dataPar, " +
                    "ie_totale = @ie_totale, " +
                    "ie_dataScarico = @ie_dataScarico, " +
                    "ie_stato = @ie_stato, " +
                    "ie_accettatoDaSdi = @ie_accettatoDaSdi, " +
                    "ie_file_name = @ie_file_name, " +
                    "ie_versTracciato = @ie_versTracciato, " +
                    "ie_motivo_rif = @ie_motivo_rif, " +
                    "ie_note = @ie_note, " +
                    "ie_notificaInviata = @ie_notificaInviata, " +
                    "ie_msgIdComm = @ie_msgIdComm, " +
                    "ie_uMsgIdPec = @ie_uMsgIdPec, " +
                    "ie_legataMano = @ie_legataMano, " +
                    "ie_noteManuali = @ie_noteManuali, " +
                    "ie_lotto_numFatt = @ie_lotto_numFatt, " +
                    "ie_lotto_annoFatt = @ie_lotto_annoFatt, " +
                    "ie_lotto_posizFatt = @ie_lotto_posizFatt, " +
                    "ie_id_provider = @ie_id_provider, " +
                    "ie_id_doc_provider = @ie_id_doc_provider, " +
                    "ie_anno_protocollo = @ie_anno_protocollo, " +
                    "ie_progr_protocollo = @ie_progr_protocollo, " +
                    "ie_nome_lotto_rif = @ie_nome_lotto_rif " +
                "WHERE " +
                    "ie_nome_fattura = @ie_nome_fattura AND " +
                    "ie_id_sdi = @ie_id_sdi";
            return cmd;
        }

        /// <summary>
        /// Aggiorna il record nel database a partire dalla corrente istanza <see cref="FE_FEPA_Fatture"/>
        /// </summary>
        public int Update()
        {
            // Passes the result of TnetSql.ExecuteNonQuery through unchanged.
            return TnetSql.ExecuteNonQuery(GetUpdateCommand());
        }

        /// <summary>
        /// Restituisce un comando già inizializzato per l'eliminazione fisica di un record
        /// </summary>
        public SqlCommand GetDeleteCommand()
        {
            // Deletion does not call Verifica, so it works even when other fields hold values too
            // long to save.
            SqlCommand cmd = new SqlCommand();
            SqlParameter objParam;

            // Only the two key fields become parameters. A null key is sent as DBNull, and the
            // equality test in WHERE then matches no rows.
            if (_ie_nome_fattura == null)
                objParam = new SqlParameter("@ie_nome_fattura", System.DBNull.Value);
            else
                objParam = new SqlParameter("@ie_nome_fattura", _ie_nome_fattura);
            objParam.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(objParam);

            if (_ie_id_sdi == null)
                objParam = new SqlParameter("@ie_id_sdi", System.DBNull.Value);
            else
                objParam = new SqlParameter("@ie_id_sdi", _ie_id_sdi);
            objParam.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(objParam);

            // Matches on both key columns. If the table held several rows with the same pair, all
            // of them would be removed.
            cmd.CommandText =
                "DELETE FE_FEPA_Fatture " +
                "WHERE ie_nome_fattura = @ie_nome_fattura AND " +
                    "ie_id_sdi = @ie_id_sdi";
            return cmd;
        }

        /// <summary>
        /// Elimina fisicamente il record nel database che corrisponde alla corrente istanza <see cref="FE_FEPA_Fatture"/>
        /// </summary>
        public int Delete()
        {
            // Removes the row keyed by the current key fields. The object and its IsNew flag are
            // left as they are.
            return TnetSql.ExecuteNonQuery(GetDeleteCommand());
        }

        /// <summary>
        /// Salva l'oggetto inserendo un nuovo record se <see cref="IsNew"/> è true, altrimenti aggiornandolo.
        /// </summary>
        public void Save()
        {
            // IsNew alone decides between the two. A loaded object whose key fields were edited
            // still runs an UPDATE against the new key rather than an INSERT.
            if (IsNew)
            {
                Insert();
            }
            else
                Update();
        }

        /// <summary>
        /// Restituisce un comando già inizializzato per l'aggiornamento o l'inserimento di un record.
        /// </summary>
        public SqlCommand GetSaveCommand()
        {
            // Returns the command without running it, so the caller can execute it alongside other
            // commands. Validation errors from Verifica are still thrown here, at build time.
            if (IsNew)
                return GetInsertCommand();
            else
                return GetUpdateCommand();
        }

        #endregion

        #region Validazione

        /// <summary>
        /// Metodo che esegue la validazione dei campi ma viene richiamato solo sulle operazioni di inserimento e aggiornamento.
        /// </summary>
        private void Verifica()
        {
            // Checks run in field order and stop at the first violation, so only that field is
            // named in the thrown Exception. Null and empty strings always pass, and numeric and
            // date fields are not checked at all.
            if (!string.IsNullOrEmpty(_ie_nome_fattura) && _ie_nome_fattura.Length > 100)
                throw new Exception("Campo ie_nome_fattura: la lunghezza eccede i 100 caratteri consentiti");

            if (!string.IsNullOrEmpty(_dittabf) && _dittabf.Length > 15)
                throw new Exception("Campo dittabf: la lunghezza eccede i 15 caratteri consentiti");

            if (!string.IsNullOrEmpty(_ie_id_sdi) && _ie_id_sdi.Length > 12)
                throw new Exception("Campo ie_id_sdi: la lunghezza eccede i 12 caratteri consentiti");

            if (!string.IsNullOrEmpty(_ie_codfisc) && _ie_codfisc.Length > 30)
                throw new Exception("Campo ie_codfisc: la lunghezza eccede i 30 caratteri consentiti");

            if (!string.IsNullOrEmpty(_ie_piva) && _ie_piva.Length > 30)
                throw new Exception("Campo ie_piva: la lunghezza eccede i 30 caratteri consentiti");

            if (!string.IsNullOrEmpty(_ie_ragSoc) && _ie_ragSoc.Length > 100)
                throw new Exception("Campo ie_ragSoc: la lunghezza eccede i 100 caratteri consentiti");

            if (!string.IsNullOrEmpty(_ie_nome) && _ie_nome.Length > 100)
                throw new Exception("Campo ie_nome: la lunghezza eccede i 100 caratteri consentiti");

            if (!string.IsNullOrEmpty(_ie_cognome) && _ie_cognome.Length > 100)
                throw new Exception("Campo ie_cognome: la lunghezza eccede i 100 caratteri consentiti");

            if (!string.IsNullOrEmpty(_ie_tipoDoc) && _ie_tipoDoc.Length > 5)
                throw new Exception("Campo ie_tipoDoc: la lunghezza eccede i 5 caratteri consentiti");

            // Several flag and series fields allow exactly one character. For example, an
            // ie_tipoDocBus of "AB" has length 2 and throws.
            if (!string.IsNullOrEmpty(_ie_tipoDocBus) && _ie_tipoDocBus.Length > 1)
                throw new Exception("Campo ie_tipoDocBus: la lunghezza eccede i 1 caratteri consentiti");

            if (!string.IsNullOrEmpty(_ie_numDoc) && _ie_numDoc.Length > 50)
                throw new Exception("Campo ie_numDoc: la lunghezza eccede i 50 caratteri consentiti");

            if (!string.IsNullOrEmpty(_ie_serieBus) && _ie_serieBus.Length > 1)
                throw new Exception("Campo ie_serieBus: la lunghezza eccede i 1 caratteri consentiti");

            if (!string.IsNullOrEmpty(_ie_numPar) && _ie_numPar.Length > 50)
                throw new Exception("Campo ie_numPar: la lunghezza eccede i 50 caratteri consentiti");

            if (!string.IsNullOrEmpty(_ie_serieParBus) && _ie_serieParBus.Length > 1)
                throw new Exception("Campo ie_serieParBus: la lunghezza eccede i 1 caratteri consentiti");

            if (!string.IsNullOrEmpty(_ie_stato) && _ie_stato.Length > 1)
                throw new Exception("Campo ie_stato: la lunghezza eccede i 1 caratteri consentiti");

            if (!string.IsNullOrEmpty(_ie_accettatoDaSdi) && _ie_accettatoDaSdi.Length > 1)
                throw new Exception("Campo ie_accettatoDaSdi: la lunghezza eccede i 1 caratteri consentiti");

            if (!string.IsNullOrEmpty(_ie_file_name) && _ie_file_name.Length > 255)
                throw new Exception("Campo ie_file_name: la lunghezza eccede i 255 caratteri consentiti");

            if (!string.IsNullOrEmpty(_ie_versTracciato) && _ie_versTracciato.Length > 10)
                throw new Exception("Campo ie_versTracciato: la lunghezza eccede i 10 caratteri consentiti");

            if (!string.IsNullOrEmpty(_ie_motivo_rif) && _ie_motivo_rif.Length > 255)
                throw new Exception("Campo ie_motivo_rif: la lunghezza eccede i 255 caratteri consentiti");

            if (!string.IsNullOrEmpty(_ie_notificaInviata) && _ie_notificaInviata.Length > 1)
                throw new Exception("Campo ie_notificaInviata: la lunghezza eccede i 1 caratteri consentiti");

            if (!string.IsNullOrEmpty(_ie_msgIdComm) && _ie_msgIdComm.Length > 20)
                throw new Exception("Campo ie_msgIdComm: la lunghezza eccede i 20 caratteri consentiti");

            if (!string.IsNullOrEmpty(_ie_uMsgIdPec) && _ie_uMsgIdPec.Length > 100)
                throw new Exception("Campo ie_uMsgIdPec: la lunghezza eccede i 100 caratteri consentiti");

            if (!string.IsNullOrEmpty(_ie_legataMano) && _ie_legataMano.Length > 1)
                throw new Exception("Campo ie_legataMano: la lunghezza eccede i 1 caratteri consentiti");

            // The limit for ie_noteManuali is 1000 characters. ie_note, which comes just before it
            // in the field list, has no check in this method.
            if (!string.IsNullOrEmpty(_ie_noteManuali) && _ie_noteManuali.Length > 1000)
                throw new Exception("Campo ie_noteManuali: la lunghezza eccede i 1000 caratteri consentiti");

            if (!string.IsNullOrEmpty(_ie_lotto_numFatt) && _ie_lotto_numFatt.Length > 50)
                throw new Exception("Campo ie_lotto_numFatt: la lunghezza eccede i 50 caratteri consentiti");

            if (!string.IsNullOrEmpty(_ie_id_provider) && _ie_id_provider.Length > 3)
                throw new Exception("Campo ie_id_provider: la lunghezza eccede i 3 caratteri consentiti");

            if (!string.IsNullOrEmpty(_ie_id_doc_provider) && _ie_id_doc_provider.Length > 100)
                throw new Exception("Campo ie_id_doc_provider: la lunghezza eccede i 100 caratteri consentiti");

            // Each limit here matches the number GetLength returns for the same column name.
            // Changing one without the other makes them disagree.
            if (!string.IsNullOrEmpty(_ie_nome_lotto_rif) && _ie_nome_lotto_rif.Length > 100)
                throw new Exception("Campo ie_nome_lotto_rif: la lunghezza eccede i 100 caratteri consentiti");

        }

        /// <summary>
        /// Restituisce la lunghezza in caratteri del campo specificato
        /// </summary>
        /// <param name="campo">Nome del campo di cui leggere la lunghezza</param>
        /// <returns>-1 se il campo non è di tipo stringa o se è di tipo testo, altrimenti restituisce la lunghezza attribuita al campo</returns>
        public static int GetLength(string campo)
        {
            // Matches the name exactly and is case-sensitive. For example, "ie_stato" gives 1,
            // while "IE_STATO" falls through to -1.
            if (campo == "ie_nome_fattura")
            {
                return 100;
            }
            if (campo == "dittabf")
            {
                return 15;
            }
            if (campo == "ie_id_sdi")
            {
                return 12;
            }
            if (campo == "ie_codfisc")
            {
                return 30;
            }
            if (campo == "ie_piva")
            {
                return 30;
            }
            if (campo == "ie_ragSoc")
            {
                return 100;
            }
            if (campo == "ie_nome")
            {
                return 100;
            }
            if (campo == "ie_cognome")
            {
                return 100;
            }
            if (campo == "ie_tipoDoc")
            {
                return 5;
            }
            if (campo == "ie_tipoDocBus")
            {
                return 1;
            }
            if (campo == "ie_numDoc")
            {
                return 50;
            }
            if (campo == "ie_serieBus")
            {
                return 1;
            }
            if (campo == "ie_numPar")
            {
                return 50;
            }
            if (campo == "ie_serieParBus")
            {
                return 1;
            }
            if (campo == "ie_stato")
            {
                return 1;
            }
            if (campo == "ie_accettatoDaSdi")
            {
                return 1;
            }
            if (campo == "ie_file_name")
            {
                return 255;
            }
            if (campo == "ie_versTracciato")
            {
                return 10;
            }
            if (campo == "ie_motivo_rif")
            {
                return 255;
            }
            // ie_note is the one text column listed with -1, consistent with Verifica not checking
            // its length.
            if (campo == "ie_note")
            {
                return -1;
            }
            if (campo == "ie_notificaInviata")
            {
                return 1;
            }
            if (campo == "ie_msgIdComm")
            {
                return 20;
            }
            if (campo == "ie_uMsgIdPec")
            {
                return 100;
            }
            if (campo == "ie_legataMano")
            {
                return 1;
            }
            if (campo == "ie_noteManuali")
            {
                return 1000;
            }
            if (campo == "ie_lotto_numFatt")
            {
                return 50;
            }
            if (campo == "ie_id_provider")
            {
                return 3;
            }
            if (campo == "ie_id_doc_provider")
            {
                return 100;
            }
            if (campo == "ie_nome_lotto_rif")
            {
                return 100;
            }
            // Numeric and date columns such as ie_totale, the _Str names and any unknown name all
            // end here with -1.
            return -1;
        }

        #endregion

        #region Structs

        /// <summary>
        /// Nomi dei campi del modello, utile per query dinamiche e per non hardcodare le stringhe
        /// </summary>
        public struct Columns
        {
            /// <summary>
            /// Each constant's value equals the column name used in the SQL text and in
            /// GetByReaderRow. Renaming a column means changing the matching string here as well.
            /// </summary>
            public const string ie_nome_fattura = "ie_nome_fattura";
            public const string dittabf = "dittabf";
            public const string ie_id_sdi = "ie_id_sdi";
            public const string ie_codfisc = "ie_codfisc";
            public const string ie_piva = "ie_piva";
            public const string ie_ragSoc = "ie_ragSoc";
            public const string ie_nome = "ie_nome";
            public const string ie_cognome = "ie_cognome";
            public const string ie_contoBus = "ie_contoBus";
            public const string ie_tipoDoc = "ie_tipoDoc";
            public const string ie_tipoDocBus = "ie_tipoDocBus";
            public const string ie_numDoc = "ie_numDoc";
            public const string ie_numDocBus = "ie_numDocBus";
            public const string ie_serieBus = "ie_serieBus";
            public const string ie_dataDoc = "ie_dataDoc";
            public const string ie_numPar = "ie_numPar";
            public const string ie_numParBus = "ie_numParBus";
            public const string ie_serieParBus = "ie_serieParBus";
            public const string ie_dataPar = "ie_dataPar";
            public const string ie_totale = "ie_totale";
            public const string ie_dataScarico = "ie_dataScarico";
            public const string ie_stato = "ie_stato";
            public const string ie_accettatoDaSdi = "ie_accettatoDaSdi";
            public const string ie_file_name = "ie_file_name";
            public const string ie_versTracciato = "ie_versTracciato";
            public const string ie_motivo_rif = "ie_motivo_rif";
            public const string ie_note = "ie_note";
            public const string ie_notificaInviata = "ie_notificaInviata";
            public const string ie_msgIdComm = "ie_msgIdComm";
            public const string ie_uMsgIdPec = "ie_uMsgIdPec";
            public const string ie_legataMano = "ie_legataMano";
            public const string ie_noteManuali = "ie_noteManuali";
            public const string ie_lotto_numFatt = "ie_lotto_numFatt";
            public const string ie_lotto_annoFatt = "ie_lotto_annoFatt";
            public const string ie_lotto_posizFatt = "ie_lotto_posizFatt";
            public const string ie_id_provider = "ie_id_provider";
            public const string ie_id_doc_provider = "ie_id_doc_provider";
            public const string ie_anno_protocollo = "ie_anno_protocollo";
            public const string ie_progr_protocollo = "ie_progr_protocollo";
            public const string ie_nome_lotto_rif = "ie_nome_lotto_rif";
        }

        /// <summary>
        /// Nomi dei campi del modello che non fanno riferimento ad una colonna del database. Contengono elaborazioni di conversione sui campi originali
        /// </summary>
        public struct ColumnsFix
        {
            /// <summary>
            /// These name the three text date properties. They are not table columns, so they
            /// cannot be used in SQL the way the Columns constants are.
            /// </summary>
            public const string ie_dataDoc_Str = "ie_dataDoc_Str";
            public const string ie_dataPar_Str = "ie_dataPar_Str";
            public const string ie_dataScarico_Str = "ie_dataScarico_Str";
        }
        #endregion
    }
}
