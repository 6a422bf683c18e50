/*
 * Keeps the rules that build a file name for a category. Each rule has a type code in Utilizzo
 * (COS, CAT, DF1, DF2, as listed by GetValoriUtilizzo), plus a constant value, a category field
 * number and a length. SetRegolaNomeFile checks that the category header exists and then replaces
 * all of its rules. ValidaRegola checks one rule's own fields by type and, for date types, looks
 * up the category's field definitions. The static methods load rules from the DB layer and convert
 * lists back into DB.RegolaNomeFile objects.
 */
namespace GestoreFramework
{
    using DB;

    using System;
    using System.Collections.Generic;
    using Utility;
    using GestoreMessaggi;

    public class ClsRegolaNomeFile : Cls_Base
    {

        private const string NomeClasse = "ClsRegolaNomeFile";
        /// <summary>
        /// Shared sender used by the static methods GetRegolaFile and GetListaRegoleNomeFile when
        /// reporting errors; this class never assigns it.
        /// </summary>
        public static object senderStatico;

        private int? codCategoria;
        private int? progressivo;
        private string utilizzo;
        private string valore;
        private int? numCampo;
        private int? lunghezza;

        public ClsRegolaNomeFile() { }
        public ClsRegolaNomeFile(Object sender) : base(sender) { }

        #region PROPRIETA

        public int? CodCategoria
        {
            get { return this.codCategoria; }
            set { this.codCategoria = value; }
        }

        public int? Progressivo
        {
            get { return this.progressivo; }
            set { this.progressivo = value; }
        }

        public string Utilizzo
        {
            get { return this.utilizzo; }
            set { this.utilizzo = value; }
        }

        public string Valore
        {
            get { return this.valore; }
            set { this.valore = value; }
        }

        public int? NumCampo
        {
            get { return this.numCampo; }
            set { this.numCampo = value; }
        }

        public int? Lunghezza
        {
            get { return this.lunghezza; }
            set { this.lunghezza = value; }
        }
        #endregion

        /// <summary>
        /// inserisce la regola per la formazione del nome file
        /// </summary>
        /// <param name="lst"></param>
        /// <param name="codCategoria"></param>
        /// <returns></returns>
        public bool SetRegolaNomeFile(List<ClsRegolaNomeFile> lst, int codCategoria)
        {
            string NomeMetodo = "SetRegolaNomeFile";
            string Chiamate = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);
            Boolean result = true;


            try
            {
                // result starts true, so this first check always runs; its outcome then decides
                // whether the replace block runs.
                if (result)
                {
                    DB.TestataProspettiva db = DB.TestataProspettiva.GetByPk(codCategoria);
                    if (db == null)
                    {
                        result = false;
                        ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamate, "Record in testata prospettiva non trovato.", ClsStrutture.enumTipoErrore.BE);
                    }
                }

                if (result)
                {
                    RegolaNomeFile_Collection dbRNColl = RegolaNomeFile.GetByCategoria(codCategoria);
                    TnetSqlCommandCollection transaction = new TnetSqlCommandCollection();

                    #region cancellazione
                    // All current rules of the category are queued for deletion before the
                    // inserts, so lst becomes the complete new set. An empty lst removes every
                    // rule.
                    if (dbRNColl != null)
                    {
                        foreach (RegolaNomeFile dbRN in dbRNColl)
                        {
                            transaction.AddCommand(dbRN.GetDeleteCommand());
                        }
                    }
                    #endregion cancellazione

                    #region inserimento
                    foreach (ClsRegolaNomeFile rnFile in lst)
                    {
                        RegolaNomeFile rnDB = new RegolaNomeFile();
                        // The codCategoria parameter is written on every row, whatever
                        // CodCategoria each element carries.
                        rnDB.CodCategoria = codCategoria;
                        rnDB.Lunghezza = rnFile.Lunghezza;
                        rnDB.NumCampo = rnFile.NumCampo;
                        rnDB.Progressivo = rnFile.Progressivo;
                        rnDB.Utilizzo = rnFile.Utilizzo;
                        rnDB.Valore = rnFile.Valore;

                        transaction.AddCommand(rnDB.GetInsertCommand());
                    }
                    #endregion inserimento


                    // esegue le QUERY
                    TnetSql.ExecuteTransaction(transaction);
                }



            }
            catch (Exception ex)
            {
                result = false;
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamate, ex.ToString(), ClsStrutture.enumTipoErrore.BE);
            }


            return result;
        }

        /// <summary>
        /// fa delle validazioni di base tenendo conto delle info presenti all'interno della classi
        /// </summary>
        /// <returns></returns>
        public bool ValidaRegola(List<CorpoCategoria> lCorpoCat, out string err)
        {
            err = "";

            // A null or empty Utilizzo is rejected before any type-specific check; type codes
            // other than the four known ones pass every later check.
            if (string.IsNullOrEmpty(utilizzo))
            {
                err = "Il Campo utilizzo non può essere nullo.";
                return (false);
            }

            // valorizzazione degli attributi
            #region Validazione del Valore

            if (utilizzo.Equals("COS"))
            {
                // A constant rule needs a value and no positive field number. Example: Valore "X"
                // with NumCampo 3 is rejected, while NumCampo null or 0 passes.
                if (string.IsNullOrEmpty(valore))
                {
                    err = "Il Campo Valore non può essere nullo.";
                    return (false);
                }
                if (numCampo != null && numCampo > 0)
                {
                    err = "La colonna 'Campo Categoria' non può essere valorizzata.";
                    return (false);
                }

                // Constants carry no length, so any length the caller set is overwritten here.
                lunghezza = 0;
            }
            #endregion validazione del Valore
            #region Validazione del NumCampo

            if (utilizzo.Equals("DF1") || utilizzo.Equals("DF2") || utilizzo.Equals("CAT"))
            {
                // caso campo da non valorizzare
                if (!string.IsNullOrEmpty(valore))
                {
                    err = "Il Campo Valore non può essere valorizzato.";
                    return (false);
                }
                // caso campo di Categoria
                if (this.numCampo == null)
                {
                    err = "La colonna 'Campo Categoria' non deve essere valorizzata.";
                    return (false);
                }
                if ( this.numCampo == 0)
                {
                    err = "La colonna 'Campo Categoria' deve essere valorizzata.";
                    return (false);
                }
                if (this.lunghezza == null)
                {
                    err = "La colonna 'Lunghezza' deve essere valorizzata.";
                    return (false);
                }
                if (this.lunghezza == 0)
                {
                    err = "La colonna 'Lunghezza' deve essere valorizzata correttamente.";
                    return (false);
                }

                // controlli data se i campi di categoria sono in formato data
                if (utilizzo.Equals("DF1") || utilizzo.Equals("DF2"))
                {
                    List<CorpoCategoria> lcc = null;

                    // The caller's list of category fields is used when given. Otherwise the
                    // fields are loaded through ClsCategoria, but only if CodCategoria is set.
                    if (lCorpoCat == null)
                    {
                        ClsCategoria cat = new ClsCategoria(senderPerGestore);
                        if (codCategoria.HasValue)
                            lcc = cat.GetByCodice(Int32.Parse(codCategoria.ToString()));
                    }
                    else
                        lcc = lCorpoCat;

                    // When no field list can be obtained, the date-type check is skipped and the
                    // rule is accepted.
                    if (lcc != null)
                    {
                        // The field with the same NumCampo must exist and have Tipo "D". Example:
                        // NumCampo 2 pointing to a field of Tipo "S", or to no field, returns the
                        // date error.
                        CorpoCategoria cc = lcc.Find(x => x.NumCampo == numCampo);
                        if (cc == null || cc.Tipo != "D")
                        {
                            err = "Il tipo del campo selezionato non è di tipo data.";
                            return (false);
                        }
                    }
                }
            }
            #endregion VALIDAZIONE NUMCAMPO

            return true;
        }

        /// <summary>
        /// resituisce le regole dal passaggio della categoria
        /// </summary>
        /// <param name="codCategoria"></param>
        public static List<ClsRegolaNomeFile> GetRegolaFile(int codCategoria)
        {
            string NomeMetodo = "GetRegolaFile";
            string Chiamate = GetChiamante(NomeClasse, NomeMetodo);

            List<ClsRegolaNomeFile> Lista = new List<ClsRegolaNomeFile>();
            // This initial collection is replaced by the GetByCategoria result below.
            RegolaNomeFile_Collection dbRegoleFileColl = new RegolaNomeFile_Collection();

            try
            {
                dbRegoleFileColl = RegolaNomeFile.GetByCategoria(codCategoria);
                if (dbRegoleFileColl != null)
                {
                    foreach (RegolaNomeFile dbReg in dbRegoleFileColl)
                    {
                        ClsRegolaNomeFile regola = new ClsRegolaNomeFile();
                        regola.Lunghezza = dbReg.Lunghezza;
                        regola.CodCategoria = codCategoria;
                        regola.NumCampo = dbReg.NumCampo;
                        regola.Progressivo = dbReg.Progressivo;
                        regola.Utilizzo = dbReg.Utilizzo;
                        regola.Valore = dbReg.Valore;
                        Lista.Add(regola);
                    }
                }

                return Lista;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamate, ex.ToString(), ClsStrutture.enumTipoErrore.BE);
                return null;
            }
        }

        /// <summary>
        /// controlla se esiste un file in Regola nomi file avente stessa estensione di quella recuperata dall'oggetto sender
        /// </summary>
        /// <param name="estensione"></param>
        /// <param name="lst"></param>
        /// <returns></returns>
        public bool IsFileEsistente(string estensione, List<ClsRegolaNomeFile> lst)
        {
            string NomeMetodo = "IsFileEsistente";
            string Chiamate = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            return false;
        }

        /// <summary>
        /// controlla se esiste nella griglia
        /// </summary>
        /// <param name="lst"></param>
        /// <returns></returns>
        public bool IsFileEsistente(List<ClsRegolaNomeFile> lst)
        {
            string NomeMetodo = "IsFileEsistente";
            string Chiamate = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            return false;
        }


        public TnetSqlCommandCollection SqlCommandRegolaNomeFileDaGruppo(List<ClsRegolaNomeFile> lst, String codCategoria)
        {
            string NomeMetodo = "SqlCommandRegolaNomeFileDaGruppo";
            string Chiamate = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);


            return new TnetSqlCommandCollection();


        }

        /// <summary>
        /// Builds a new dictionary on each call, mapping each Utilizzo code checked by ValidaRegola
        /// to its description.
        /// </summary>
        public static Dictionary<string, string> GetValoriUtilizzo()
        {
            return new Dictionary<string, string>()
            {
                {"CAT", "Campo Categoria"},
                {"DF1", "Campo Categoria di tipo data con formato GGMMAAAA"},
                 {"DF2", "Campo Categoria di tipo data con formato AAAAMMGG"},
                {"COS", "Costante fissa"}

            };
        }
        /// <summary>
        /// Maps each element one-to-one and in order into a DB row. A null input gives null. A null
        /// element makes the conversion throw, which is reported and also gives null.
        /// </summary>
        public static List<DB.RegolaNomeFile> GetListaRegoleNomeFile(List<ClsRegolaNomeFile> lstRegolaNomeFile)
        {
            string NomeMetodo = "GetListaRegoleNomeFile";
            string Chiamate = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                if (lstRegolaNomeFile != null)
                {
                    List<DB.RegolaNomeFile> lstReturn = new List<RegolaNomeFile>();
                    foreach (ClsRegolaNomeFile o in lstRegolaNomeFile)
                    {

                        DB.RegolaNomeFile objTMP = GetRegolaNomeFileDB(o);
                        lstReturn.Add(objTMP);

                    }

                    return lstReturn;
                }

                return null;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamate, ex.ToString(), ClsStrutture.enumTipoErrore.BE);
                return null;
            }
        }
        /// <summary>
        /// Copies all six fields, including the rule's own CodCategoria, with no validation.
        /// </summary>
        private static DB.RegolaNomeFile GetRegolaNomeFileDB(ClsRegolaNomeFile s)
        {
            DB.RegolaNomeFile dbReturn = new DB.RegolaNomeFile
            {
                CodCategoria = s.CodCategoria,
                Lunghezza = s.Lunghezza,
                NumCampo = s.NumCampo,
                Progressivo = s.Progressivo,
                Utilizzo = s.Utilizzo,
                Valore = s.Valore
            };
            return dbReturn;
        }
    }
}
