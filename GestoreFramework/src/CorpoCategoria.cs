/*
 * Describes one field of a category sheet and converts it to and from a StrutturaProspettive row,
 * whose flags are the strings "S" and "N". It also validates both the field definition and the
 * values typed into it. Static loaders such as GetByCodice, GetByCodiceAllAssociabili and GetByPk
 * read rows and map them, and GetCorpoBF maps a field back to a row. ValidaRigaCorpoCategoria
 * checks a definition in a fixed order and hands the per-type length and default checks to
 * ValidaLunghezza and ValidaValoreDefault, while ValidaValore checks and normalises one entered
 * value. Every failure is reported through ClsGestioneMessaggi.GeneraErrore and then becomes
 * false, null or zero.
 */
using DB;
using GestoreMessaggi;
using System;
using System.Collections.Generic;
using System.Linq;
using Utility;

namespace GestoreFramework
{
    /// <summary>
    /// Classe CorpoCategoria
    /// </summary>
    public class CorpoCategoria : Cls_Base
    {
        public enum FieldExp { NumCampo, Descrizione }

        # region Costanti

        /// <summary>
        /// Combined with each method's own name constant through Cls_Base.GetChiamante to label
        /// where every reported error comes from.
        /// </summary>
        private const string NomeClasse = "CorpoCategoria";

        #endregion

        # region Proprietà statiche

        /// <summary>
        /// Sender handed to GeneraErrore by the static methods, which have no instance sender. It
        /// is one value shared by all callers, so whatever it holds when a static method fails
        /// receives the error, and it is null if never assigned.
        /// </summary>
        public static object senderStatico;

        #endregion

        /// <summary>
        /// Costruttore per la classe Corpo.
        /// </summary>		
        public CorpoCategoria(object sender)
            : base(sender)
        {
            // Instance validation methods pass this sender to GeneraErrore. The defaults below
            // make a new field alphanumeric, with that type's default value and the default
            // length; the static loaders overwrite all three with row values, even null ones.
            this.senderPerGestore = sender;
            this.Tipo = Utility.Tipo.GetAlfanumerico();
            this.valDefault = Utility.Tipo.GetValDefaultByTipo(this.Tipo);
            this.lunghezza = Utility.Tipo.GetDefaultLunghezza();
        }

        /// <summary>
        /// Unlike the other constructor, this one leaves senderPerGestore null, so errors from its
        /// validation methods are raised with no sender.
        /// </summary>
        public CorpoCategoria()
        {
            this.senderPerGestore = null;
            this.Tipo = Utility.Tipo.GetAlfanumerico();
            this.valDefault = Utility.Tipo.GetValDefaultByTipo(this.Tipo);
            this.lunghezza = Utility.Tipo.GetDefaultLunghezza();
        }

        #region Proprietà

        private int? codcategoria;

        /// <summary>
        /// Mapped to CodScheda of StrutturaProspettive in both directions.
        /// </summary>
        public int? CodCategoria
        {
            get { return this.codcategoria; }
            set { this.codcategoria = value; }
        }

        private int? numCampo;

        /// <summary>
        /// Field number within the category. Together with CodCategoria it is the key used by
        /// GetByPk, and GetByCodiceAllAssociabili matches it against the list of fields already
        /// associated.
        /// </summary>
        public int? NumCampo
        {
            get { return this.numCampo; }
            set { this.numCampo = value; }
        }

        private int? posizione;

        public int? Posizione
        {
            get { return this.posizione; }
            set { this.posizione = value; }
        }

        private int? codTabella;

        /// <summary>
        /// A null or 0 value means the field belongs to no base table. GetByCodiceAllAssociabili
        /// always offers such fields, while it offers fields of a table only when they are primary
        /// keys or when all base table fields are requested.
        /// </summary>
        public int? CodTabella
        {
            get { return this.codTabella; }
            set { this.codTabella = value; }
        }

        private int? codCampo;

        public int? CodCampo
        {
            get { return this.codCampo; }
            set { this.codCampo = value; }
        }

        private int? codGruppo;

        public int? CodGruppo
        {
            get { return this.codGruppo; }
            set { this.codGruppo = value; }
        }

        private string nome;

        public string Nome
        {
            get { return this.nome; }
            set { this.nome = value; }
        }

        private string tipo;

        public string Tipo
        {
            get { return this.tipo; }
            set { this.tipo = value; }
        }

        /// <summary>
        /// Maximum length enforced by ValidaValore for types other than floating point and date.
        /// When null, the lifted comparison there is false and no limit applies. ValidaLunghezza
        /// fixes the allowed value for each type code.
        /// </summary>
        private short? lunghezza;

        public short? Lunghezza
        {
            get { return this.lunghezza; }
            set { this.lunghezza = value; }
        }

        private bool chiavePrimaria;

        /// <summary>
        /// Stored as "S"/"N" in the row. For the alphanumeric type it narrows the allowed length to
        /// 1-256 in ValidaLunghezza.
        /// </summary>
        public bool ChiavePrimaria
        {
            get { return this.chiavePrimaria; }
            set { this.chiavePrimaria = value; }
        }

        private string valDefault;

        /// <summary>
        /// ValidaValore uses this in place of an empty date value. ValidaValoreDefault checks that
        /// it parses for the numeric, decimal and date types, and accepts "*" for dates.
        /// </summary>
        public string ValDefault
        {
            get { return this.valDefault; }
            set { this.valDefault = value; }
        }

        private bool campoAggiuntivo;

        public bool CampoAggiuntivo
        {
            get { return this.campoAggiuntivo; }
            set { this.campoAggiuntivo = value; }
        }

        private string descrizione;

        /// <summary>
        /// Label used in ValidaValore messages, and the text ValidaNomeCampo scans for forbidden
        /// characters.
        /// </summary>
        public string Descrizione
        {
            get { return this.descrizione; }
            set { this.descrizione = value; }
        }

        private bool univoco;

        public bool Univoco
        {
            get { return this.univoco; }
            set { this.univoco = value; }
        }

        private bool obbligatorio;

        /// <summary>
        /// Together with CampoDiSistema, decides whether ValidaValore rejects an empty value and,
        /// for numeric types, a zero value. System fields are exempt from both rules.
        /// </summary>
        public bool Obbligatorio
        {
            get { return this.obbligatorio; }
            set { this.obbligatorio = value; }
        }

        private bool visibile;

        public bool Visibile
        {
            get { return this.visibile; }
            set { this.visibile = value; }
        }

        private bool campoDiSistema;

        /// <summary>
        /// GetByCodiceAllAssociabili leaves out any row whose flag is not exactly "N".
        /// </summary>
        public bool CampoDiSistema
        {
            get { return this.campoDiSistema; }
            set { this.campoDiSistema = value; }
        }

        private string metadato;

        /// <summary>
        /// When set, ValidaRigaCorpoCategoria requires a matching DB.Metadato whose Tipo and
        /// Lunghezza equal this field's. GetByPk does not fill it.
        /// </summary>
        public string Metadato
        {
            get { return this.metadato; }
            set { this.metadato = value; }
        }

        private string tabellaBaseProvenienza;

        /// <summary>
        /// No mapping in this class reads or writes it, so it only carries what a caller assigns.
        /// </summary>
        public string TabellaBaseProvenienza
        {
            get { return this.tabellaBaseProvenienza; }
            set { this.tabellaBaseProvenienza = value; }
        }

        private bool nascondiAdUtente;

        public bool NascondiAdUtente
        {
            get { return this.nascondiAdUtente; }
            set { this.nascondiAdUtente = value; }
        }

        private bool mantieniVideo;

        /// <summary>
        /// Like TabellaBaseProvenienza, not copied by GetCorpoBF, GetCorpoDB or GetByPk.
        /// </summary>
        public bool MantieniVideo
        {
            get { return this.mantieniVideo; }
            set { this.mantieniVideo = value; }
        }

        #endregion

        /// <summary>
        /// Il seguente metodo valida i valori inseriti per ogni singolo campo secondo il tipo scelto.
        /// </summary>
        /// <param name="valore"></param>
        /// <param name="valRet"></param>
        /// <returns></returns>
        public bool ValidaValore(string valore, out string valRet)
        {
            const string NomeMetodo = "ValidaValore";
            string nomeDelMetodo = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);
            // valRet stays empty unless a conversion branch runs. It may already hold the
            // converted value when a later check, such as the non-zero rule, returns false.
            valRet = string.Empty;

            try
            {
                // A null valore throws here and ends in the outer catch, which reports the
                // exception text.
                int len = valore.Length;
                // Length applies to every type except floating point and date. Example: with
                // Lunghezza 9, the value "1234567890" has 10 characters and fails. If Lunghezza is
                // null, the comparison with an int is false, so no limit is enforced.
                if ((len > this.Lunghezza) &&
                    (!this.Tipo.Equals(Utility.Tipo.GetVirgolaMobile())) &&
                    (!this.Tipo.Equals(Utility.Tipo.GetData())))
                {
                    ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, nomeDelMetodo, "Il campo " + this.Descrizione +
                                                     " non può avere un numero di caratteri\\cifre superiore a " + this.Lunghezza,
                                                     Utility.ClsStrutture.enumTipoErrore.Bloccante);

                    return false;
                }
                else
                    if ((this.Obbligatorio && !this.CampoDiSistema) && valore == string.Empty)
                {
                    // Only required, non-system fields are rejected when empty. An empty optional
                    // value goes on to the type branches below.
                    ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, nomeDelMetodo, "Il campo " + this.Descrizione + " deve essere valorizzato. ",
                                                     Utility.ClsStrutture.enumTipoErrore.Bloccante);
                    return false;
                }

                // Holds the numeric value for the non-zero check at the end. It stays 0 for other
                // types, which that check does not inspect.
                decimal decVal = 0;

                // Integer type: Convert.ToInt64 accepts whole numbers up to the long range and
                // normalises the text, so "007" becomes "7". Input such as "12.5" or an empty
                // string fails and is reported as non-numeric.
                if (this.Tipo.Equals(Utility.Tipo.GetIntero()))
                {
                    try
                    {
                        valRet = Convert.ToInt64(valore).ToString();
                        // Se è un numero intero potrebbe comunque avere valori superiori ad un int
                        // quindi metto il valore in un oggetto decimal.
                        decVal = Convert.ToDecimal(valore);
                    }
                    catch (Exception)
                    {
                        string msg = "Il campo " + this.descrizione + " necessita di valori numerici";
                        // Special message for a field whose description is "numero documento" in
                        // any letter case. It points to the XML mapping rules instead of asking
                        // for a number.
                        if (this.descrizione.ToLower() == "numero documento")
                        {
                            msg = "Non è stato possibile estrarre dall'XML il numero documento, impostare correttamente le apposite regole dal menu: Struttura Archivio > Mappatura XML";
                        }
                        ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, nomeDelMetodo, msg,
                                                         Utility.ClsStrutture.enumTipoErrore.Bloccante);
                        return false;
                    }
                }

                if (this.Tipo.Equals(Utility.Tipo.GetVirgolaMobile()))
                {
                    try
                    {
                        valRet = Convert.ToDouble(valore).ToString();
                        // Devo convertire in decimal per fare sto controllo successivo
                        // se ok vuol dire che mi passano un numero valido da salvare.
                        decVal = Convert.ToDecimal(valore);
                    }
                    catch (Exception)
                    {
                        ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, nomeDelMetodo, "Il campo " + this.descrizione + " necessita di valori numerici",
                                                         Utility.ClsStrutture.enumTipoErrore.Bloccante);
                        return false;
                    }
                }
                // Alphanumeric values are returned with every "|" replaced by "!", so "a|b"
                // becomes "a!b". No other character changes.
                if (this.Tipo.Equals(Utility.Tipo.GetAlfanumerico()))
                {
                    valore = valore.Replace("|", "!");
                    valRet = valore;
                }

                else
                {
                    // Only the date type does any work inside this else, because integer and
                    // floating values were handled above. tipo is the same field that backs Tipo.
                    if (tipo.Equals(Utility.Tipo.GetData()))
                    {
                        try
                        {
                            // An empty date falls back to ValDefault before parsing, so an empty
                            // value succeeds only if the default itself parses.
                            if (string.IsNullOrEmpty(valore))
                            {
                                valore = ValDefault;
                            }
                            DateTime dtVal = Convert.ToDateTime(valore);
                            // The date is parsed with current culture rules and returned in the
                            // dd/MM/yyyy pattern, whatever the input layout. In that pattern '/'
                            // stands for the current culture's date separator.
                            valRet = dtVal.ToString("dd/MM/yyyy");
                        }
                        catch (Exception)
                        {
                            ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, nomeDelMetodo, "Formato data non valido",
                                                             Utility.ClsStrutture.enumTipoErrore.Bloccante);
                            return false;
                        }
                    }
                }

                // Second rule for required, non-system numeric fields: a value that parsed but
                // equals zero is refused. Example: a required integer given "0" passes the empty
                // check, yields decVal 0 and returns false here.
                if (this.Obbligatorio && !this.CampoDiSistema)
                {
                    if (this.Tipo.Equals(Utility.Tipo.GetIntero()) ||
                        this.Tipo.Equals(Utility.Tipo.GetVirgolaMobile()))
                    {
                        if (decVal == 0)
                        {
                            ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, nomeDelMetodo, "Il campo " + this.Descrizione + " deve essere valorizzato diverso da zero. ",
                                                             Utility.ClsStrutture.enumTipoErrore.Bloccante);
                            return false;
                        }
                    }
                }

                return true;

            }
            catch (Exception ex)
            {
                // Any unexpected exception, such as a null valore or a null Tipo, is reported with
                // its full text and becomes false.
                ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, nomeDelMetodo, ex.ToString(),
                                                 Utility.ClsStrutture.enumTipoErrore.Bloccante);
                return false;
            }

        }

        #region Metodi Statici

        /// <summary>
        /// Il seguente metodo restituisce la collection readonly dei campi di una scheda di categoria
        /// </summary>
        /// <param name="codiceCategoria">il codice della categoria</param>
        /// <returns></returns>
        public static CorpoCategoria_Collection GetByCodice(object codiceCategoria)
        {
            const string NomeMetodo = "GetByCodice";
            string nomeDelMetodo = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Each row of the category returned by StrutturaProspettive is mapped through
                // GetCorpoDB in the order the source yields it. System fields are included, unlike
                // in GetByCodiceAllAssociabili.
                CorpoCategoria_Collection corpocoll = new CorpoCategoria_Collection();
                foreach (StrutturaProspettive sp in StrutturaProspettive.GetByCodice(codiceCategoria))
                    corpocoll.Add(GetCorpoDB(sp));
                return corpocoll;
            }
            catch (Exception ex)
            {
                // A failure is reported through senderStatico and gives null, so callers have to
                // tell null apart from an empty collection.
                ClsGestioneMessaggi.GeneraErrore(senderStatico, nomeDelMetodo, ex.ToString(),
                                                 Utility.ClsStrutture.enumTipoErrore.Bloccante);
                return null;
            }
        }
        /// <summary>
        /// Il seguente metodo restituisce la collection readonly dei campi di una scheda di categoria
        /// </summary>
        /// <param name="codiceCategoria">il codice della categoria</param>
        /// <returns></returns>
        public static CorpoCategoria_Collection GetByCodice(object codiceCategoria, string colOrder)
        {
            const string NomeMetodo = "GetByCodice";
            string nomeDelMetodo = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                CorpoCategoria_Collection corpocoll = new CorpoCategoria_Collection();
                // Same as the one-argument overload, except that colOrder is passed on to
                // StrutturaProspettive.GetByCodice.
                foreach (StrutturaProspettive sp in StrutturaProspettive.GetByCodice(codiceCategoria, colOrder))
                    corpocoll.Add(GetCorpoDB(sp));
                return corpocoll;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, nomeDelMetodo, ex.ToString(),
                                                 Utility.ClsStrutture.enumTipoErrore.Bloccante);
                return null;
            }
        }

        public static CorpoCategoria_Collection GetByCodiceAllAssociabili(object codiceCategoria, string colOrder, List<int> listaCampiAssociat, bool bAllCampiTabBase)
        {
            const string NomeMetodo = "GetByCodice";
            string nomeDelMetodo = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                CorpoCategoria_Collection corpocoll = new CorpoCategoria_Collection();
                // A null or zero category returns an empty collection without a query. A value
                // that Convert.ToInt32 cannot read throws and ends in the catch, which gives null.
                if (codiceCategoria == null || Convert.ToInt32(codiceCategoria) == 0)
                    return corpocoll;
                StrutturaProspettive_Collection prospettiveColl = StrutturaProspettive.GetByCodice(codiceCategoria, colOrder);
                if (prospettiveColl != null)
                {
                    foreach (StrutturaProspettive sp in prospettiveColl)
                    {
                        // Rows whose system flag is anything other than exactly "N" are never
                        // offered.
                        if (sp.CampoDiSistema == "N")
                        {
                            if (listaCampiAssociat != null)
                            {
                                // Fields already in listaCampiAssociat are kept regardless of
                                // table or key. When a list is given, a row with a null NumCampo
                                // throws on .Value, and the whole call returns null.
                                if (listaCampiAssociat.Contains(sp.NumCampo.Value))
                                {
                                    // aggiungi solo la riga già associata
                                    corpocoll.Add(GetCorpoDB(sp));
                                    continue;
                                }
                            }

                            // Fields not bound to a base table (CodTabella null or 0) are always
                            // associable.
                            if (sp.CodTabella == null || sp.CodTabella == 0)
                            {
                                corpocoll.Add(GetCorpoDB(sp));
                            }
                            else
                            {
                                // For table fields, only the primary key is offered unless
                                // bAllCampiTabBase is true. Example: list {3}, bAllCampiTabBase
                                // false, rows 3 and 4 both in table 5 and neither a key: row 3 is
                                // added by the earlier branch and row 4 is skipped.
                                if (sp.ChiavePrimaria == "S" || bAllCampiTabBase)
                                {
                                    corpocoll.Add(GetCorpoDB(sp));
                                }
                            }
                        }
                    }
                }
                return corpocoll;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, nomeDelMetodo, ex.ToString(),
                                                 Utility.ClsStrutture.enumTipoErrore.Bloccante);
                return null;
            }
        }
        public static StrutturaProspettive GetCorpoBF(CorpoCategoria t)
        {
            const string NomeMetodo = "GetCorpoBF";
            string nomeDelMetodo = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Each bool becomes "S" or "N", and CodCategoria goes into CodScheda.
                // TabellaBaseProvenienza and MantieniVideo are not carried over. A null t throws
                // and, through the catch, gives null.
                return new StrutturaProspettive()
                {
                    CampoAggiuntivo = t.CampoAggiuntivo ? "S" : "N",
                    CampoDiSistema = t.CampoDiSistema ? "S" : "N",
                    ChiavePrimaria = t.ChiavePrimaria ? "S" : "N",
                    CodCampo = t.CodCampo,
                    CodScheda = t.CodCategoria,
                    CodGruppo = t.CodGruppo,
                    CodTabella = t.CodTabella,
                    Descrizione = t.Descrizione,
                    Lunghezza = t.Lunghezza,
                    Metadato = t.Metadato,
                    NascondiAdUtente = t.NascondiAdUtente ? "S" : "N",
                    Nome = t.Nome,
                    NumCampo = t.NumCampo,
                    Obbligatorio = t.Obbligatorio ? "S" : "N",
                    Posizione = t.Posizione,
                    Tipo = t.Tipo,
                    Univoco = t.Univoco ? "S" : "N",
                    ValDefault = t.ValDefault,
                    Visibile = t.Visibile ? "S" : "N"
                };

            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, nomeDelMetodo, ex.ToString(),
                                                 Utility.ClsStrutture.enumTipoErrore.Bloccante);
                return null;
            }
        }


        private static CorpoCategoria GetCorpoDB(StrutturaProspettive t)
        {
            const string NomeMetodo = "GetCorpoDB";
            string nomeDelMetodo = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Inverse of GetCorpoBF: only the exact string "S" becomes true, so "N", null or a
                // lowercase "s" all become false. Row values replace the constructor defaults even
                // when they are null, and the built object has a null sender.
                return new CorpoCategoria(null)
                {
                    CampoAggiuntivo = (t.CampoAggiuntivo == "S" ? true : false),
                    CampoDiSistema = (t.CampoDiSistema == "S" ? true : false),
                    ChiavePrimaria = (t.ChiavePrimaria == "S" ? true : false),
                    CodCampo = t.CodCampo,
                    CodCategoria = t.CodScheda,
                    CodGruppo = t.CodGruppo,
                    CodTabella = t.CodTabella,
                    Descrizione = t.Descrizione,
                    Lunghezza = t.Lunghezza,
                    Metadato = t.Metadato,
                    NascondiAdUtente = (t.NascondiAdUtente == "S" ? true : false),
                    Nome = t.Nome,
                    NumCampo = t.NumCampo,
                    Obbligatorio = (t.Obbligatorio == "S" ? true : false),
                    Posizione = t.Posizione,
                    Tipo = t.Tipo,
                    Univoco = (t.Univoco == "S" ? true : false),
                    ValDefault = t.ValDefault,
                    Visibile = (t.Visibile == "S" ? true : false)
                };

            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, nomeDelMetodo, ex.ToString(),
                                                 Utility.ClsStrutture.enumTipoErrore.Bloccante);
                return null;
            }
        }

        /// <summary>
        /// Metodo che verifica che il nome della colonna non contenga caratteri non ammessi
        /// Ritorna true se è valido, false altrimenti
        /// </summary>
        /// <returns></returns>
        internal bool ValidaNomeCampo()
        {
            // Checks Descrizione, not Nome, and rejects any of the five characters , [ ] ' and !.
            // A null Descrizione throws, since nothing here catches it.
            if (this.Descrizione.Contains(','))
            {
                return false;
            }

            if (this.Descrizione.Contains('['))
            {
                return false;
            }

            if (this.Descrizione.Contains(']'))
            {
                return false;
            }

            if (this.Descrizione.Contains('\''))
            {
                return false;
            }

            if (this.Descrizione.Contains('!'))
            {
                return false;
            }
            return true;
        }

        /// <summary>
        /// Metodo che esegue la validazione della riga
        /// </summary>
        /// <returns></returns>
        public bool ValidaRigaCorpoCategoria(out string nomeColonna)
        {
            const string NomeMetodo = "ValidaRigaCorpoCategoria";
            string nomeDelMetodo = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);
            // Checks run in a fixed order and stop at the first failure. That failure sets
            // nomeColonna to the name of the offending property so the caller can point at it; on
            // success it stays empty.
            nomeColonna = string.Empty;

            #region CAMPI VALORIZZATI SE NULL

            // TESTO
            if (this.Nome == null || this.Nome == string.Empty)
            {
                nomeColonna = "Nome";
                ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, nomeDelMetodo, "Nome è obbligatorio.",
                                                 Utility.ClsStrutture.enumTipoErrore.Bloccante);
                return false;
            }

            // NUMERICO
            if (this.Lunghezza == null)
            {
                nomeColonna = "Lunghezza";
                ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, nomeDelMetodo, "La lunghezza non può essere nulla.",
                                                 Utility.ClsStrutture.enumTipoErrore.Bloccante);
                return false;
            }

            // NUMERICO
            if (this.Posizione == null)
            {
                nomeColonna = "Posizione";
                ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, nomeDelMetodo, "Il campo Posizione non può essere nullo.",
                                                 Utility.ClsStrutture.enumTipoErrore.Bloccante);
                return false;
            }

            // TESTO
            if (this.Tipo == null || this.Tipo == string.Empty)
            {
                nomeColonna = "Tipo";
                ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, nomeDelMetodo, "Il campo Tipo non può essere nullo.",
                                                 Utility.ClsStrutture.enumTipoErrore.Bloccante);
                return false;
            }

            #endregion

            #region CONVERSIONI TIPO

            //LUNGHEZZA
            try
            {
                int len = Convert.ToInt32(this.Lunghezza);
            }
            catch
            {
                nomeColonna = "Lunghezza";
                ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, nomeDelMetodo, "Il campo Lunghezza deve essere un valore intero",
                                                 Utility.ClsStrutture.enumTipoErrore.Bloccante);
                return false;
            }

            // METADATO
            if (this.Metadato != null && !(this.Metadato.Trim().Equals(string.Empty)))
            {
                // A non-blank Metadato must name an existing DB.Metadato, and the row must match
                // its Tipo exactly (case-sensitive) and its Lunghezza. Example: a metadata entry
                // of length 10 rejects a row of length 9, with nomeColonna "Lunghezza".
                DB.Metadato met = DB.Metadato.GetByPk(this.Metadato);
                if (met == null)
                {
                    nomeColonna = "Metadato";
                    ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, nomeDelMetodo, "Il valore del Metadato non esiste nella tabella.",
                                                    Utility.ClsStrutture.enumTipoErrore.Bloccante);
                    return false;
                }
                else
                {
                    if (!this.Tipo.Equals(met.Tipo))
                    {
                        nomeColonna = "Tipo";
                        ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, nomeDelMetodo, "Il Tipo del metadato non corrisponde al Tipo della riga.",
                                                        Utility.ClsStrutture.enumTipoErrore.Bloccante);
                        return false;
                    }

                    int? len = this.Lunghezza;
                    if (len != met.Lunghezza)
                    {
                        nomeColonna = "Lunghezza";
                        ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, nomeDelMetodo, "La lunghezza del metadato non corrisponde alla Lunghezza della riga.",
                                                        Utility.ClsStrutture.enumTipoErrore.Bloccante);
                        return false;
                    }
                }
            }
            
            try
            {
                int pos = Convert.ToInt32(this.Posizione);
            }
            catch
            {
                nomeColonna = "Posizione";
                ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, nomeDelMetodo, "Il campo Posizione deve essere un valore intero",
                                                 Utility.ClsStrutture.enumTipoErrore.Bloccante);
                return false;
            }

            #endregion

            #region CONTROLLI SUI VALORI

            // Utility.Tipo decides which codes are valid, and its list of allowed values goes into
            // the message.
            if (!Utility.Tipo.IsTipoValido(this.Tipo))
            {
                nomeColonna = "Tipo";
                ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, nomeDelMetodo, "Il campo Tipo ammette i valori: " + Utility.Tipo.ValoriAmmessi(),
                                                 Utility.ClsStrutture.enumTipoErrore.Bloccante);
                return false;
            }

            // ValidaLunghezza and ValidaValoreDefault raise their own messages, so only
            // nomeColonna is set here.
            if (!ValidaLunghezza())
            {
                nomeColonna = "Lunghezza";

                return false;
            }

            if (!ValidaValoreDefault())
            {
                nomeColonna = "ValDefault";

                return false;
            }

            #endregion

            return true;
        }

        /// <summary>
        /// Metodo che verifica la validtià del campo [Lunghezza]
        /// </summary>
        private bool ValidaLunghezza()
        {
            const string NomeMetodo = "ValidaLunghezza";
            string nomeDelMetodo = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            // Each type code is checked against its fixed rule. Codes not listed here pass with
            // any length.
            if (this.Tipo == "N")
            {
                // The "N" code, whose message names the numeric type, needs a length of exactly 9.
                // A null Lunghezza also fails, because null != 9 is true.
                if (this.Lunghezza != 9)
                {
                    ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, nomeDelMetodo, "Campo: " + this.nome + " - La lunghezza per il tipo numerico deve essere 9.",
                                                     Utility.ClsStrutture.enumTipoErrore.Bloccante);
                    return false;
                }
            }

            if (this.Tipo == "D")
            {
                if (this.Lunghezza != 10)
                {
                    ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, nomeDelMetodo, "Campo: " + this.nome + " - La lunghezza per il tipo data deve essere 10.",
                                                     Utility.ClsStrutture.enumTipoErrore.Bloccante);
                    return false;
                }
            }

            // The "V" code, whose message names the decimal type, needs a length of exactly 0.
            if (this.Tipo == "V")
            {
                if (this.Lunghezza != 0)
                {
                    ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, nomeDelMetodo, "Campo: " + this.nome + " - La lunghezza per il tipo decimale deve essere 0.",
                                                     Utility.ClsStrutture.enumTipoErrore.Bloccante);
                    return false;
                }
            }

            // Alphanumeric: a primary key must be 1-256 long and any other field 1-4000, with the
            // key check first. Example: 300 fails as a key but passes as a normal field. A null
            // length makes both comparisons false and passes.
            if (this.Tipo == "A")
            {
                if (this.ChiavePrimaria)
                {
                    if (this.Lunghezza < 1 || this.Lunghezza > 256)
                    {
                        ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, nomeDelMetodo, "Campo: " + this.nome + " - La lunghezza per il tipo alfanumerico chiave primaria deve essere min 1 e max 256.",
                                                         Utility.ClsStrutture.enumTipoErrore.Blocca);
                        return false;
                    }
                }
                if (this.Lunghezza < 1 || this.Lunghezza > 4000)
                {
                    ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, nomeDelMetodo, "Campo: " + this.nome + " - La lunghezza per il tipo alfanumerico deve essere compresa tra 1 e 4000.",
                                                     Utility.ClsStrutture.enumTipoErrore.Blocca);
                    return false;
                }
            }

            return true;
        }

        /// <summary>
        /// Metodo che verifica la validtià del campo [ValDefault]
        /// </summary>
        private bool ValidaValoreDefault()
        {
            const string NomeMetodo = "ValidaValoreDefault";
            string nomeDelMetodo = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            // Convert.ToInt32 on a string turns null into 0, so a null default passes for "N". An
            // empty, non-integer or out-of-int-range default fails.
            if (this.Tipo == "N")
            {
                try
                {
                    int dft = Convert.ToInt32(this.ValDefault);
                }
                catch
                {
                    ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, nomeDelMetodo, "Valore di default non corretto per un tipo numerico.",
                                                     Utility.ClsStrutture.enumTipoErrore.Bloccante);
                    return false;
                }
            }

            // "V" follows the same rules using Convert.ToDecimal: null passes, and parsing follows
            // the current culture.
            if (this.Tipo == "V")
            {
                try
                {
                    decimal dft = Convert.ToDecimal(this.ValDefault);
                }
                catch
                {
                    ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, nomeDelMetodo, "Valore di default non corretto per un tipo decimale.",
                                                     Utility.ClsStrutture.enumTipoErrore.Bloccante);
                    return false;
                }
            }

            if (this.Tipo == "D")
            {
                try
                {
                    // "*" is accepted as a date default without parsing. A null default throws on
                    // Trim inside the try and is reported as an invalid date default.
                    if (this.ValDefault.Trim() != "*")
                    {
                        DateTime dt = Convert.ToDateTime(this.ValDefault);
                    }
                }
                catch
                {
                    ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, nomeDelMetodo, "Valore di default non corretto per un tipo data.",
                                                     Utility.ClsStrutture.enumTipoErrore.Bloccante);
                    return false;
                }
            }

            return true;
        }


        /// <summary>
        /// Il seguente metodo restituisce il numero di campi di una tabella base
        /// </summary>
        /// <param name="CodTabellaBase">il codice della tabella di cui si vogliono ricavare tutti i campi</param>
        /// <returns></returns>
        public static int GetCountByCodiceTabellaBase(int? CodTabellaBase)
        {
            const string NomeMetodo = "GetByCodiceTabellaBase";
            string nomeDelMetodo = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Returns 0 for a null code, a null collection or any exception. A 0 result
                // therefore does not by itself mean the table has no fields; only the error raised
                // through senderStatico marks a failure.
                if (CodTabellaBase.HasValue)
                {
                    StrutturaProspettive_Collection strutturaCollection =
                        StrutturaProspettive.GetByCodiceTabella(CodTabellaBase);
                    if (strutturaCollection != null)
                        return strutturaCollection.Count();
                    else return 0;
                }
                else
                    return 0;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, nomeDelMetodo, ex.ToString(),
                                                 Utility.ClsStrutture.enumTipoErrore.Bloccante);
                return 0;
            }
        }

        public static CorpoCategoria GetByPk(int CodCategoria, int NumCampo)
        {
            const string NomeMetodo = "GetByPk";
            string nomeDelMetodo = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // The object is created before the lookup and returned even when no row is found.
                // It then carries only constructor defaults and null keys, so callers cannot test
                // for null to detect a missing field.
                CorpoCategoria corpo = new CorpoCategoria(null);
                StrutturaProspettive t = StrutturaProspettive.GetByPk(CodCategoria, NumCampo);
                if (t != null)
                {
                    corpo.CampoAggiuntivo = (t.CampoAggiuntivo == "S" ? true : false);
                    corpo.CampoDiSistema = (t.CampoDiSistema == "S" ? true : false);
                    corpo.NascondiAdUtente = (t.NascondiAdUtente == "S" ? true : false);
                    corpo.ChiavePrimaria = (t.ChiavePrimaria == "S" ? true : false);
                    corpo.CodCampo = t.CodCampo;
                    // Keys come from the arguments rather than the row. Unlike GetCorpoDB, this
                    // mapping leaves Metadato unset.
                    corpo.CodCategoria = CodCategoria;
                    corpo.CodGruppo = t.CodGruppo;
                    corpo.CodTabella = t.CodTabella;
                    corpo.Descrizione = t.Descrizione;
                    corpo.Lunghezza = t.Lunghezza;
                    corpo.Nome = t.Nome;
                    corpo.NumCampo = NumCampo;
                    corpo.Obbligatorio = (t.Obbligatorio == "S" ? true : false);
                    corpo.Posizione = t.Posizione;
                    corpo.Tipo = t.Tipo;
                    corpo.Univoco = (t.Univoco == "S" ? true : false);
                    corpo.ValDefault = t.ValDefault;
                    corpo.Visibile = (t.Visibile == "S" ? true : false);
                }
                return corpo;

            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, nomeDelMetodo, ex.ToString(),
                                                 Utility.ClsStrutture.enumTipoErrore.Bloccante);
                return null;
            }
        }
        #endregion

        /// <summary>
        /// Metodo che esegue il clone dell'oggetto corrente
        /// </summary>
        /// <returns></returns>
        public CorpoCategoria Clone()
        {
            // MemberwiseClone makes a shallow copy. The properties here are value types or
            // immutable strings, so changing the copy's properties leaves the original unchanged,
            // while any reference-typed field, such as the sender object, is shared.
            return (CorpoCategoria)this.MemberwiseClone();
        }
    }

    /// <summary>
    /// Classe collection di CorpoCategoria
    /// </summary>
    [Serializable()]
    public class CorpoCategoria_Collection : List<CorpoCategoria>
    {
        /// <summary>
        /// Total row count for paged results, kept apart from Count, which only counts the rows
        /// held in this list. Nothing in this class sets it.
        /// </summary>
        private int _totaleRighePerPaginazione;
        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }
}
