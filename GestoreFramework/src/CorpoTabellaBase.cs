/*
 * Holds the definition of one table column (name, type, length, position and S/N flags) and loads
 * it from DB.CampiTabella. Each static lookup fetches a DB row and copies it into a new instance
 * through GetCampiTabellaBF. On any exception the lookup reports through ClsGestioneMessaggi,
 * using the shared senderStatico, and returns null. ValidaRigaCorpoTabellaBase checks an instance
 * in a fixed order: required values first, then S/N flags, then metadata agreement, then
 * ValidaLunghezza and ValidaValoreDefault. IsColonnaDiSistema and
 * GetValoreSistemaPerColonnaTabellaBase pick out the columns whose value the framework supplies
 * itself and compute that value.
 */
using System;
using System.Linq;

using Utility;
using GestoreMessaggi;
using DB;
using enumTipoErrore = Utility.ClsStrutture.enumTipoErrore;

namespace GestoreFramework
{
    /// <summary>
    /// Derives from Cls_Base, whose sender constructor, GetChiamante and senderPerGestore are used
    /// here to label and route messages.
    /// </summary>
    public class CorpoTabellaBase : Cls_Base
    {
        /// <summary>
        /// Class label passed to GetChiamante together with each method name, so a message names
        /// where it came from.
        /// </summary>
        private const string NomeClasse = "CorpoTabellaBase";

        public CorpoTabellaBase() { }
        public CorpoTabellaBase(object sender) : base(sender) { }

        /// <summary>
        /// Last value computed by GetValoreSistemaPerColonnaTabellaBase, which stays readable here
        /// after the call.
        /// </summary>
        private object valorePerAlimenta;
        public object ValorePerAlimenta { get => valorePerAlimenta; set => valorePerAlimenta = value; }

        /// <summary>
        /// Static, so one sender is shared by every instance and by all static lookups of this
        /// class; those lookups pass it to GeneraErrore, while the instance checks use
        /// senderPerGestore.
        /// </summary>
        public static object senderStatico;
        private int? posizione;
        private int? codTabella;
        private int? codCampo;
        private string nome;
        private string descrizioneCategoria;
        /// <summary>
        /// Type code; ValidaLunghezza and ValidaValoreDefault act on "N", "D", "V" and "A", and
        /// Utility.Tipo.IsTipoValido decides the full accepted set.
        /// </summary>
        private string tipo;
        private short? lunghezza;
        /// <summary>
        /// ChiavePrimaria, Univoco, Obbligatorio, Visibile and Autoincrementante are kept as
        /// strings; ValidaRigaCorpoTabellaBase accepts only the exact, case-sensitive values "S"
        /// and "N" for them.
        /// </summary>
        private string chiavePrimaria;
        private string valDefault;
        private string campoAggiuntivo;
        private string univoco;
        private string obbligatorio;
        private string visibile;
        private string autoincrementante;
        private string metadato;
        private string campoOggettoBus;

        public int? Posizione
        {
            get { return posizione; }
            set { posizione = value; }
        }

        public int? CodTabella
        {
            get { return codTabella; }
            set { codTabella = value; }
        }

        public int? CodCampo
        {
            get { return codCampo; }
            set { codCampo = value; }
        }

        public string Nome
        {
            get { return nome; }
            set { nome = value; }
        }

        public string DescrizioneCategoria
        {
            get { return descrizioneCategoria; }
            set { descrizioneCategoria = value; }
        }

        public string Tipo
        {
            get { return tipo; }
            set { tipo = value; }
        }

        public short? Lunghezza
        {
            get { return lunghezza; }
            set { lunghezza = value; }
        }

        public string ChiavePrimaria
        {
            get { return chiavePrimaria; }
            set { chiavePrimaria = value; }
        }

        public string ValDefault
        {
            get { return valDefault; }
            set { valDefault = value; }
        }

        public string Univoco
        {
            get { return univoco; }
            set { univoco = value; }
        }

        public string Obbligatorio
        {
            get { return obbligatorio; }
            set { obbligatorio = value; }
        }

        public string Visibile
        {
            get { return visibile; }
            set { visibile = value; }
        }

        public string Autoincrementante
        {
            get { return autoincrementante; }
            set { autoincrementante = value; }
        }

        public string Metadato
        {
            get { return metadato; }
            set { metadato = value; }
        }

        public string CampoOggettoBus { get => campoOggettoBus; set => campoOggettoBus = value; }

        /// <summary>
        /// Fetches the column by table code and field number. A missing row and an exception both
        /// end as null, the first through GetCampiTabellaBF and the second through the catch.
        /// </summary>
        public static CorpoTabellaBase GetByCodiceNumCampo(int iCodice, int iNumCampo)
        {
            string nomeMetodo = "CampiTabella_GetByCodiceNumCampo";
            string nomeFunzione = GetChiamante(NomeClasse, nomeMetodo);

            try
            {
                return GetCampiTabellaBF(
                           DB.CampiTabella.GetByCodiceNumCampo(iCodice, iNumCampo));
            }
            catch (Exception ex)
            {
                // The full exception text from ex.ToString() is passed as the message, with Errore
                // severity.
                ClsGestioneMessaggi.GeneraErrore(senderStatico, nomeFunzione, ex.ToString(), enumTipoErrore.Errore);
                return null;
            }
        }

        /// <summary>
        /// Returns only the column name: String.Empty when no row matches and null when the lookup
        /// throws, so a caller can tell "not found" from "failed".
        /// </summary>
        public static string GetNomeCampoByCodiceTabellaCodiceCampo(int CodiceCorrente, int codCampo)
        {
            string nomeMetodo = "GetByCodiceTabellaCodiceCampo";
            string nomeFunzione = GetChiamante(NomeClasse, nomeMetodo);
            try
            {

                CorpoTabellaBase dr = GetCampiTabellaBF(DB.CampiTabella.GetByCodiceTabellaCodiceCampo(CodiceCorrente, codCampo));

                if (dr != null)
                {
                    return dr.Nome;
                }
                else
                {
                    return String.Empty;
                }


            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, nomeFunzione, ex.ToString(), enumTipoErrore.Errore);
                return null;
            }
        }

        /// <summary>
        /// Same lookup as GetNomeCampoByCodiceTabellaCodiceCampo but returns the whole mapped
        /// column, which is null both when missing and on error.
        /// </summary>
        public static CorpoTabellaBase GetByCodiceTabellaCodiceCampo(int CodiceCorrente, int codCampo)
        {
            string nomeMetodo = "GetByCodiceTabellaCodiceCampo";
            string nomeFunzione = GetChiamante(NomeClasse, nomeMetodo);
            try
            {
                return GetCampiTabellaBF(DB.CampiTabella.GetByCodiceTabellaCodiceCampo(CodiceCorrente, codCampo));
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, nomeFunzione, ex.ToString(), enumTipoErrore.Errore);
                return null;
            }
        }

        
        /// <summary>
        /// Looks the column up by its name within the table whose code is CodiceCorrente.
        /// </summary>
        public static CorpoTabellaBase GetByCodiceNomeCampo(int CodiceCorrente, string NomeCampo)
        {
            string nomeMetodo = "CampiTabella_GetByCodiceNomeCampo";
            string nomeFunzione = GetChiamante(NomeClasse, nomeMetodo);

            try
            {
                return GetCampiTabellaBF(DB.CampiTabella.GetByCodiceNomeCampo(CodiceCorrente, NomeCampo));
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, nomeFunzione, ex.ToString(), enumTipoErrore.Errore);
                return null;
            }
        }

        /// <summary>
        /// Maps a DB row into a new instance field by field; a null row gives null and raises no
        /// message. Metadato, DescrizioneCategoria, CampoOggettoBus and ValorePerAlimenta are not
        /// copied and stay null on the result, so a loaded column skips the metadata check in
        /// ValidaRigaCorpoTabellaBase.
        /// </summary>
        private static CorpoTabellaBase GetCampiTabellaBF(CampiTabella campiTabellaDB)
        {
            string nomeMetodo = "GetCampiTabellaBF";
            string nomeFunzione = GetChiamante(NomeClasse, nomeMetodo);

            try
            {
                if (campiTabellaDB == null)
                {
                    return null;
                }
                return new CorpoTabellaBase()
                {
                    ChiavePrimaria = campiTabellaDB.ChiavePrimaria,
                    CodCampo = campiTabellaDB.CodCampo,
                    CodTabella = campiTabellaDB.CodTabella,
                    Lunghezza = campiTabellaDB.Lunghezza,
                    Nome = campiTabellaDB.Nome,
                    Obbligatorio = campiTabellaDB.Obbligatorio,
                    Posizione = campiTabellaDB.Posizione,
                    Tipo = campiTabellaDB.Tipo,
                    Univoco = campiTabellaDB.Univoco,
                    ValDefault = campiTabellaDB.ValDefault,
                    Visibile = campiTabellaDB.Visibile,
                    Autoincrementante = campiTabellaDB.Autoincrementante
                };
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, nomeFunzione, ex.ToString(), enumTipoErrore.Errore);
                return null;
            }
        }

        /// <summary>
        /// Looks the column up by its primary key, the table code plus the column code.
        /// </summary>
        public static CorpoTabellaBase GetByPK(int codTabella, int codCampo)
        {
            string nomeMetodo = "CampiTabella_GetByCodiceNumCampo";
            string nomeFunzione = GetChiamante(NomeClasse, nomeMetodo);

            try
            {

                return GetCampiTabellaBF(DB.CampiTabella.GetByPk(codTabella, codCampo));
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, nomeFunzione, ex.ToString(), enumTipoErrore.Errore);
                return null;
            }
        }

        /// <summary>
        /// True for the columns whose value the framework supplies: those named "CodiceDitta" or
        /// "Importato", and any column with Autoincrementante "S". Comparisons are case-sensitive.
        /// nome must be non-null, because Equals is called on it, and so must autoincrementante
        /// when the name checks fail.
        /// </summary>
        public bool IsColonnaDiSistema()
        {
            if (nome.Equals("CodiceDitta"))
            {
                return true;
            }
            if (nome.Equals("Importato"))
            {
                return true;
            }
            if (autoincrementante.Equals("S"))
            {
                return true;
            }
            return false;
        }

        /// <summary>
        /// Checks run in the same order as IsColonnaDiSistema, so a column named "Importato" gets
        /// "N" even if it also autoincrements. Any other column falls back to ValDefault, which may
        /// be null. The result is stored in ValorePerAlimenta and also returned; for example, Nome
        /// "CodiceDitta" returns ClsFramework.CodiceDitta.
        /// </summary>
        public object GetValoreSistemaPerColonnaTabellaBase()
        {
            if (nome.Equals("CodiceDitta"))
            {
                ValorePerAlimenta = ClsFramework.CodiceDitta;
            }
            else if (nome.Equals("Importato"))
            {
                ValorePerAlimenta = "N";
            }
            else if (Autoincrementante.Equals("S"))
            {
                ValorePerAlimenta = GetProgressivoAutoincrement();
            }
            else
            {
                ValorePerAlimenta = ValDefault;
            }
            return ValorePerAlimenta;
        }

        /// <summary>
        /// Asks DB.EntityDinamica for the next progressive value, passing CodCampo first and
        /// CodTabella second; Convert.ToInt32 turns a null code into 0.
        /// </summary>
        private int GetProgressivoAutoincrement()
        {
            return DB.EntityDinamica.GetProgressivoTabellaBase(
                            Convert.ToInt32(CodCampo),
                            Convert.ToInt32(CodTabella));
        }
   

        /// <summary>
        /// Stops at the first failing check and sets nomeColonna to the column to blame; on success
        /// nomeColonna stays empty and the result is true. Presence checks come first so that the
        /// later Equals calls on the flag strings and on Tipo never meet a null.
        /// </summary>
        public bool ValidaRigaCorpoTabellaBase( out string nomeColonna)
        {
            string nomeMetodo = "ValidaRigaCorpoTabellaBase";
            string nomeMetodoChiamante = GetChiamante(NomeClasse, nomeMetodo);
            string messaggio = string.Empty;
            nomeColonna = string.Empty;

            if (Autoincrementante == null || Autoincrementante == string.Empty)
            {
                nomeColonna = "Autoincrementante";
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeMetodoChiamante, "Campo Autoincrementante è obbligatorio.", enumTipoErrore.Errore);
                return false;
            }
            if (Nome == null || Nome == string.Empty)
            {
                nomeColonna = "Nome";
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeMetodoChiamante, "Nome è obbligatorio.", enumTipoErrore.Errore);
                return false;
            }
            if (ChiavePrimaria == null || ChiavePrimaria == string.Empty)
            {
                nomeColonna = "ChiavePrimaria";
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeMetodoChiamante, "ChiavePrimaria è obbligatorio.", enumTipoErrore.Errore);
                return false;
            }

            if (Lunghezza == null)
            {
                nomeColonna = "Lunghezza";
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeMetodoChiamante, "La lunghezza non può essere nulla.", enumTipoErrore.Errore);
                return false;
            }
            // Unlike the other presence checks, a missing Obbligatorio only sets nomeColonna and
            // raises no message.
            if (Obbligatorio == null || Obbligatorio == string.Empty)
            {
                nomeColonna = "Obbligatorio";
                return false;
            }
            if (Posizione == null)
            {
                nomeColonna = "Posizione";
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeMetodoChiamante, "Il campo Posizione non può essere nullo.", enumTipoErrore.Errore);
                return false;
            }
            if (Tipo == null || Tipo == string.Empty)
            {
                nomeColonna = "Tipo";
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeMetodoChiamante, "Il campo Tipo non può essere nullo.", enumTipoErrore.Errore);
                return false;
            }
            if (Univoco == null || Univoco == string.Empty)
            {
                nomeColonna = "Univoco";
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeMetodoChiamante, "Il campo Univoco non può essere nullo.", enumTipoErrore.Errore);
                return false;
            }
            if (Visibile == null || Visibile == string.Empty)
            {
                nomeColonna = "Visibile";
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeMetodoChiamante, "Il campo Visibile non può essere nullo.", enumTipoErrore.Errore);
                return false;
            }


            // Only the exact uppercase strings pass, so "s" or "Si" is rejected.
            if (!Autoincrementante.Equals("S") && !Autoincrementante.Equals("N"))
            {
                nomeColonna = "Autoincrementante";
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeMetodoChiamante, "Il campo Autoincrementante ammette i valori S/N", enumTipoErrore.Errore);
                return false;
            }
            if (!ChiavePrimaria.Equals("S") && !ChiavePrimaria.Equals("N"))
            {
                nomeColonna = "ChiavePrimaria";
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeMetodoChiamante, "Il campo ChiavePrimaria ammette i valori S/N", enumTipoErrore.Errore);
                return false;
            }

            try
            {
                int valore = Convert.ToInt32(Lunghezza);
            }
            catch
            {
                nomeColonna = "Lunghezza";
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeMetodoChiamante, "Il campo Lunghezza deve essere un valore intero", enumTipoErrore.Errore);
                return false;
            }
            // When a metadata key is given, it must exist in DB.Metadato and its Tipo and
            // Lunghezza must equal this row's. For example, a metadato with Tipo "A" and Lunghezza
            // 50 rejects a row with Lunghezza 40.
            if (Metadato != null && !Metadato.Equals(string.Empty))
            {
                Metadato mt = DB.Metadato.GetByPk(Metadato);
                if (mt == null)
                {
                    nomeColonna = "Metadato";
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeMetodoChiamante, "Il valore del Metadato non esiste nella tabella.", enumTipoErrore.Errore);
                    return false;
                }
                if (!Tipo.Equals(mt.Tipo))
                {
                    nomeColonna = "Tipo";
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeMetodoChiamante, "Il Tipo del metadato non corrisponde al Tipo della riga.", enumTipoErrore.Errore);
                    return false;
                }
                if (Lunghezza != mt.Lunghezza)
                {
                    nomeColonna = "Lunghezza";
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeMetodoChiamante, "La lunghezza del metadato non corrisponde alla Lunghezza della riga.", enumTipoErrore.Errore);
                    return false;
                }
            }


            if (!Obbligatorio.Equals("S") && !Obbligatorio.Equals("N"))
            {
                nomeColonna = "Obbligatorio";
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeMetodoChiamante, "Il campo Obbligatorio ammette i valori S/N", enumTipoErrore.Errore);
                return false;

            }



            try
            {
                int valore = Convert.ToInt32(Posizione);
            }
            catch
            {
                nomeColonna = "Posizione";
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeMetodoChiamante, "Il campo Posizione deve essere un valore intero", enumTipoErrore.Errore);
                return false;

            }
            // Utility.Tipo decides which type codes are valid and supplies the list shown in the
            // message.
            if (!Utility.Tipo.IsTipoValido(Tipo))
            {
                nomeColonna = "Tipo";
                string msgErr = "Il campo Tipo ammette i valori: " + Utility.Tipo.ValoriAmmessi();

                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeMetodoChiamante, "Il campo Tipo ammette i valori: " + Utility.Tipo.ValoriAmmessi(), enumTipoErrore.Errore);
                return false;

            }

            if (!Univoco.Equals("S") && !Univoco.Equals("N"))
            {
                nomeColonna = "Univoco";
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeMetodoChiamante, "Il campo Univoco ammette i valori S/N", enumTipoErrore.Errore);
                return false;
            }

            if (!Visibile.Equals("S") && !Visibile.Equals("N"))
            {
                nomeColonna = "Visibile";
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeMetodoChiamante, "Il campo Visibile ammette i valori S/N", enumTipoErrore.Errore);
                return false;
            }


            // An autoincrementing column must be a primary key of Tipo "N". For example,
            // Autoincrementante "S" with Tipo "A" is rejected even when ChiavePrimaria is "S".
            if (Autoincrementante == "S")
            {
                if (!(ChiavePrimaria == "S" && Tipo == "N"))
                {
                    nomeColonna = "Visibile";
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeMetodoChiamante, "un campo può essere autoincrementante solo se è chiave primaria ed è intero.", enumTipoErrore.Errore);
                    return false;
                }
            }

            // Runs only after ChiavePrimaria is known to be non-null and "S" or "N", which
            // ValidaLunghezza relies on when it calls Equals on it.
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


            return true;
        }

        /// <summary>
        /// Fixes the length for each type: "N" must be 9, "D" 10 and "V" 0. "A" must be between 1
        /// and 4000, or between 1 and 256 when the column is a primary key; other types are not
        /// checked. For example, an "A" key column of length 300 fails the first range, while the
        /// same column as a non-key passes. Alphanumeric errors use Attenzione severity and the
        /// others use Errore.
        /// </summary>
        private bool ValidaLunghezza()
        {
            string nomeMetodo = "ValidaLunghezza";
            string nomeFunzione = GetChiamante(NomeClasse, nomeMetodo);

            if (Tipo == "N")
            {
                if (Lunghezza != 9)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeFunzione, "Campo: " + nome + " - La lunghezza per il tipo numerico deve essere 9.", enumTipoErrore.Errore);
                    return false;
                }
            }

            if (Tipo == "D")
            {
                if (Lunghezza != 10)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeFunzione, "Campo: " + nome + " - La lunghezza per il tipo data deve essere 10.", enumTipoErrore.Errore);
                    return false;
                }
            }

            if (Tipo == "V")
            {
                if (Lunghezza != 0)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeFunzione, "Campo: " + nome + " - La lunghezza per il tipo decimale deve essere 0.", enumTipoErrore.Errore);
                    return false;
                }
            }

            if (Tipo == "A")
            {
                if (ChiavePrimaria.Equals("S"))
                {
                    if (Lunghezza < 1 || Lunghezza > 256)
                    {
                        ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeFunzione, "Campo: " + nome + " - La lunghezza per il tipo alfanumerico chiave primaria deve essere min 1 e max 256.", enumTipoErrore.Attenzione);
                        return false;
                    }

                }

                if (Lunghezza < 1 || Lunghezza > 4000)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeFunzione, "Campo: " + nome + " - La lunghezza per il tipo alfanumerico deve essere compresa tra 1 e 4000.", enumTipoErrore.Attenzione);
                    return false;
                }

            }
            return true;
        }

        /// <summary>
        /// Checks that ValDefault converts to the column's type; a conversion exception becomes an
        /// error message and a false result.
        /// </summary>
        private bool ValidaValoreDefault()
        {
            string nomeMetodo = "ValidaValoreDefault";
            string nomeFunzione = GetChiamante(NomeClasse, nomeMetodo);

            // Convert.ToInt32 returns 0 for a null string, so a null default passes, while "12.5"
            // or "abc" fails.
            if (Tipo == "N")
            {
                try
                {
                    Convert.ToInt32(ValDefault);
                }
                catch
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeFunzione, "Valore di default non corretto per un tipo numerico.", enumTipoErrore.Errore);
                    return false;
                }
            }

            // Convert.ToDecimal parses with the current culture, so the accepted decimal separator
            // depends on it; a null default passes as 0.
            if (Tipo == "V")
            {
                try
                {
                    Convert.ToDecimal(ValDefault);
                }
                catch
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeFunzione, "Valore di default non corretto per un tipo decimale.", enumTipoErrore.Errore);
                    return false;
                }
            }

            // "*" (after trimming) is accepted without parsing; a null default makes Trim throw,
            // and the catch turns that into an error.
            if (Tipo == "D")
            {
                try
                {
                    if (ValDefault.Trim() != "*")
                        Convert.ToDateTime(ValDefault);
                }
                catch
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeFunzione, "Valore di default non corretto per un tipo data.", enumTipoErrore.Errore);
                    return false;
                }
            }

            // Only null is rejected, so an empty string is an accepted alphanumeric default.
            if (Tipo == "A")
            {
                try
                {
                    if (ValDefault == null)
                    {
                        ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeFunzione, "Valore di default obbligatorio per tipo alfanumerico.", enumTipoErrore.Errore);
                        return false;
                    }
                }
                catch
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeFunzione, "Valore di default non corretto per un tipo data.", enumTipoErrore.Errore);
                    return false;
                }
            }
            return true;
        }

        /// <summary>
        /// Rejects names containing a comma, a square bracket, a single quote or an exclamation
        /// mark, so "Prezzo[1]" fails; every other character, spaces included, passes. Nome must be
        /// non-null.
        /// </summary>
        internal bool ValidaNomeCampo()
        {
            //controlli iniziali di sicurezza
            if (Nome.Contains(","))
            {
                return false;
            }
            if (Nome.Contains("["))
            {
                return false;
            }
            if (Nome.Contains("]"))
            {
                return false;
            }
            if (Nome.Contains("'"))
            {
                return false;
            }
            if (Nome.Contains("!"))
            {
                return false;
            }

            return true;
        }

        
    }
}
