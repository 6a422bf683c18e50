/*
 * Loads and checks the body rows of a barcode mapping. Each row ties a category and a field code
 * either to a start position and length or to a constant value, with a type flag of A or C.
 * GetByCategoriaTestata first confirms that both the category and the mapping header exist, then
 * reads the stored rows and copies each one into a new business object through
 * GetCorpoMappaturaBF. Valida is called on a single row, optionally with the rows of the
 * surrounding grid, and stops at the first broken rule. The static methods report errors against
 * the shared senderStatico, while Valida reports rule failures against the instance's own sender.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using Utility;
using DB;
using GestoreMessaggi;
namespace GestoreFramework
{
    /// <summary>
    /// CorpoMappaturaBarcode
    /// </summary>
    public class CorpoMappaturaBarcode : Cls_Base
    {
        /// <summary>
        /// Class name that GetChiamante combines with each method name to label where a reported
        /// error comes from.
        /// </summary>
        const string NomeClasse = "CorpoMappaturaBarcode";
        #region Membri di classe

        /// <summary>
        /// Shared by all instances. The static methods pass it to GeneraErrore and give it as
        /// sender to every object they build, so its value when they run decides where their errors
        /// go.
        /// </summary>
        public static object senderStatico;

        private int? _CodiceTestaMappatura;
        private int? _Progressivo;
        private int? _CodCategoria;
        private int? _CodCampo;
        /// <summary>
        /// Start offset, used with _Lunghezza for rows of type A; Valida requires both to be
        /// present and zero or more.
        /// </summary>
        private int? _Inizio;
        private string _Valore;
        private string _Note;
        private int? _Lunghezza;
        /// <summary>
        /// Holds A for a field taken from a slice of the barcode or C for a constant. Valida
        /// rejects any other value and compares case-sensitively, so a lowercase a fails.
        /// </summary>
        private string _TipoDato;

        #endregion

        #region Costruttori

        /// <summary>
        /// Costruttore di base
        /// </summary>
        /// <param name="sender"></param>
        public CorpoMappaturaBarcode(object sender)
            : base(sender)
        {
            // The sender goes to the base and is also stored here, and Valida reports its rule
            // failures against it.
            senderPerGestore = sender;
        }

        /// <summary>
        /// Leaves the sender null, so an object built this way has no sender for Valida's messages.
        /// </summary>
        public CorpoMappaturaBarcode()
        {
            senderPerGestore = null;
        }
        #endregion

        #region Proprieta'

        public int? CodiceTestaMappatura
        {
            get { return _CodiceTestaMappatura; }
            set { _CodiceTestaMappatura = value; }
        }

        public int? Progressivo
        {
            get { return _Progressivo; }
            set { _Progressivo = value; }
        }

        public int? CodCategoria
        {
            get { return _CodCategoria; }
            set { _CodCategoria = value; }
        }

        public int? CodCampo
        {
            get { return _CodCampo; }
            set { _CodCampo = value; }
        }

        public int? Inizio
        {
            get { return _Inizio; }
            set { _Inizio = value; }
        }

        public string Valore
        {
            get { return _Valore; }
            set { _Valore = value; }
        }

        public string Note
        {
            get { return _Note; }
            set { _Note = value; }
        }

        public int? Lunghezza
        {
            get { return _Lunghezza; }
            set { _Lunghezza = value; }
        }

        public string TipoDato
        {
            get { return _TipoDato; }
            set { _TipoDato = value; }
        }  

        #endregion

        #region Metodi

        /// <summary>
        /// Recupera l'elenco delle righe di mappatura per la categoria e la testata indicate
        /// </summary>
        /// <param name="iCodiceCategoria">FK per cat_trasp_testa</param>
        /// <returns>null in caso di errore</returns>
        public static CorpoMappaturaBarcode_Collection GetByCategoriaTestata(int iCodiceCategoria, int CodiceTestataMappatura)
        {
            string lsNomeMetodo = "GetByCategoriaTestata";
            string lsChiamante = GetChiamante(NomeClasse, lsNomeMetodo);
            try
            {
                // The category is checked before the header, so when both are missing only the
                // missing-category error is raised.
                if (TestaCategoria.GetByPk(iCodiceCategoria) == null)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderStatico, lsChiamante, clsErrori.enumTipoErrore.CategoriaInesistente_423, ClsStrutture.enumTipoErrore.BusinessError);
                    return null;
                }

                if (TestaMappaturaBarcode.GetByPk(CodiceTestataMappatura) == null)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderStatico, lsChiamante, clsErrori.enumTipoErrore.TestataMappaturaInesistente_424, ClsStrutture.enumTipoErrore.BusinessError);
                    return null;
                }

                CorpoMappaturaBarcode_Collection collCorpoMappa = new CorpoMappaturaBarcode_Collection();
                // The DB layer takes the header code first and the category second, the reverse of
                // this method's parameter order.
                Barcode_MappaturaCorpo_Collection collCorpoDB = Barcode_MappaturaCorpo.GetByCategoriaTestata(CodiceTestataMappatura, iCodiceCategoria);

                // A null result from the DB layer gives null here, the same as a failure, while an
                // empty result gives an empty collection.
                if (collCorpoDB != null)
                {
                    foreach (Barcode_MappaturaCorpo corpoDB in collCorpoDB)
                    {
                        CorpoMappaturaBarcode corpoMappa = CorpoMappaturaBarcode.GetCorpoMappaturaBF(corpoDB);
                        collCorpoMappa.Add(corpoMappa);
                    }
                    return collCorpoMappa;
                }
                return null;
            }
            catch (Exception ex)
            {
                // Any exception, from the lookups or from the conversion, is reported as a system
                // error with its full text and becomes null.
                ClsGestioneMessaggi.GeneraErrore(senderStatico, lsChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.SystemError);
                return null;
            }
        }

        /// <summary>
        /// Converte l'oggetto Mapping Barcode Corpo nell'oggetto CorpoMappaturaBarcode
        /// </summary>
        /// <param name="corpoDB">Oggetto da trasformare</param>
        /// <returns>null in caso di errore</returns>
        private static CorpoMappaturaBarcode GetCorpoMappaturaBF(Barcode_MappaturaCorpo corpoDB)
        {
            string lsNomeMetodo = "GetCorpoMappaturaBF";
            string lsChiamante = GetChiamante(NomeClasse, lsNomeMetodo);
            try
            {
                // Copies each stored column one to one into the private fields without running
                // Valida, so rows read back are not re-checked.
                CorpoMappaturaBarcode corpo = new CorpoMappaturaBarcode(CorpoMappaturaBarcode.senderStatico);
                    corpo._CodCampo = corpoDB.CodCampo;
                    corpo._CodCategoria = corpoDB.CodCategoria;
                    corpo._CodiceTestaMappatura = corpoDB.CodiceTestaMappatura;
                    corpo._Lunghezza = corpoDB.Lunghezza;
                    corpo._Inizio = corpoDB.Inizio;
                    corpo._Note = corpoDB.Note;
                    corpo._Progressivo = corpoDB.Progressivo;
                    corpo._Valore = corpoDB.Valore;
                    corpo._TipoDato = corpoDB.TipoDato;
                    return corpo;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, lsChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.SystemError);
                return null;
            }
        }

        /// <summary>
        /// Se il tipo dato è A Valore deve essere nullo, Inizio e Lunghezza non devono assumere valori negativi.
        /// Se il tipo dato è C Il valore non può essere vuoto, il codice campo deve essere 0.
        /// </summary>
        /// <returns></returns>
        public bool Valida(List<CorpoMappaturaBarcode> lstMappaturaGriglia)
        {
            string lsNomeMetodo = "Valida";
            string lsChiamante = GetChiamante(NomeClasse, lsNomeMetodo);
            string lsErrore = string.Empty;
            try
            {
                // Checks run in a fixed order, and the first failure reports one message and
                // returns false; a row passes only if it reaches the end.
                if (!CodCategoria.HasValue)
                {
                    lsErrore = "Il campo Categoria è obbligatorio";
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, lsChiamante, lsErrore, ClsStrutture.enumTipoErrore.SystemError);
                    return false;
                }

                if (_TipoDato == null || _TipoDato.Equals(string.Empty))
                {
                    lsErrore = "Il campo Tipo dato è obbligatorio";
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, lsChiamante, lsErrore, ClsStrutture.enumTipoErrore.SystemError);
                    return false;
                }

                // string.Equals is ordinal and case-sensitive, so only the exact values A and C
                // get past this point.
                if (!_TipoDato.Equals("A") && !_TipoDato.Equals("C"))
                {
                    lsErrore = "Il campo Tipo dato può assumere i valori A = Attributo, C = Costante";
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, lsChiamante, lsErrore, ClsStrutture.enumTipoErrore.SystemError);
                    return false;
                }

                if (_TipoDato.Equals("A"))
                {
                    // For an attribute row the field code must be present and nonzero; both null
                    // and 0 are rejected.
                    if (!_CodCampo.HasValue || (_CodCampo.HasValue && _CodCampo == 0))
                    {
                        lsErrore = "Il campo Categoria è obbligatorio";
                        ClsGestioneMessaggi.GeneraErrore(senderPerGestore, lsChiamante, lsErrore, ClsStrutture.enumTipoErrore.SystemError);
                        return false;
                    }

                    // The grid check runs only when a list is given; a null list skips it.
                    if (lstMappaturaGriglia != null)
                    {
                        // Counts grid rows with the same category and field code as this row. A
                        // single match, such as this row itself when it sits in the list, is
                        // allowed. With this row at category 5, field 7 and a second grid row also
                        // at 5, 7, the count is 2 and validation fails.
                        List<CorpoMappaturaBarcode> lstCorpoCategFind = lstMappaturaGriglia.FindAll(c => c.CodCategoria == _CodCategoria && c.CodCampo == _CodCampo);
                        if (lstCorpoCategFind != null && lstCorpoCategFind.Count > 1)
                        {
                            lsErrore = "Esiste già l'associazione con il codice campo selezionato per la categoria corrente";
                            ClsGestioneMessaggi.GeneraErrore(senderPerGestore, lsChiamante, lsErrore, ClsStrutture.enumTipoErrore.SystemError);
                            return false;
                        }
                    }

                    // Zero is accepted for the start and, below, for the length; only a missing or
                    // negative value fails, so Inizio 0 passes and -1 does not.
                    if (!_Inizio.HasValue || (_Inizio.HasValue && _Inizio < 0))
                    {
                        lsErrore = "Quando il tipo dati è un Attributo, il campo Inizio è obbligatorio e non può assumere valori negativi";
                        ClsGestioneMessaggi.GeneraErrore(senderPerGestore, lsChiamante, lsErrore, ClsStrutture.enumTipoErrore.SystemError);
                        return false;
                    }
                    if (!_Lunghezza.HasValue || (_Lunghezza.HasValue && _Lunghezza < 0))
                    {
                        lsErrore = "Quando il tipo dati è un Attributo, il campo Lunghezza è obbligatorio e non può assumere valori negativi.";
                        ClsGestioneMessaggi.GeneraErrore(senderPerGestore, lsChiamante, lsErrore, ClsStrutture.enumTipoErrore.SystemError);
                        return false;
                    }
                    // An attribute row takes its value from the barcode, so its stored constant
                    // must be null or empty.
                    if (_Valore != null && !_Valore.Equals(string.Empty))
                    {
                        lsErrore = "Il campo valore non può essere valorizzato quando il tipo è 'Attributo' .";
                        ClsGestioneMessaggi.GeneraErrore(senderPerGestore, lsChiamante, lsErrore, ClsStrutture.enumTipoErrore.SystemError);
                        return false;
                    }
                }

                if (_TipoDato.Equals("C"))
                {
                    // For a constant row the value is required, and Inizio and Lunghezza are not
                    // checked for this type.
                    if (_Valore == null || _Valore.Equals(string.Empty))
                    {
                        lsErrore = "Quando il tipo dati è una Costante, il campo Valore è obbligatorio.";
                        ClsGestioneMessaggi.GeneraErrore(senderPerGestore, lsChiamante, lsErrore, ClsStrutture.enumTipoErrore.SystemError);
                        return false;
                    }

                    // A null field code is accepted here as well as 0; only a nonzero code fails.
                    if (_CodCampo.HasValue && _CodCampo != 0)
                    {
                        lsErrore = "Quando il tipo dato è una costante il codice campo deve essere 0.";
                        ClsGestioneMessaggi.GeneraErrore(senderPerGestore, lsChiamante, lsErrore, ClsStrutture.enumTipoErrore.SystemError);
                        return false;
                    }
                }
                return true;

            }
            catch (Exception ex)
            {
                // Unexpected exceptions are reported against the shared senderStatico, not against
                // this instance's sender.
                ClsGestioneMessaggi.GeneraErrore(senderStatico, lsChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.SystemError);
                return false;
            }
        }
        #endregion

    }


    /// <summary>
    /// classe business
    /// </summary>
    [Serializable]
    public class CorpoMappaturaBarcode_Collection : List<CorpoMappaturaBarcode>
    {
        /// <summary>
        /// A stored value independent of Count; adding or removing items does not change it.
        /// </summary>
        private int _totaleRighePerPaginazione;

        public CorpoMappaturaBarcode_Collection() { }

        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }
}
