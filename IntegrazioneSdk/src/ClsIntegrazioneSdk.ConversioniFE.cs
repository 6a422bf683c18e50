/*
 * Builds FatturaPA 1.2 pieces from scambio data and caller strings, and exposes SDK entry points
 * for the electronic-invoice console, XML archiving, download of archived attachments, extraction
 * of signed files, consolle document display, state change, and digital-signature queries and
 * login. The builders fill `FattElettr_1_2` objects passed by ref. The string-to-enum helpers
 * match text against enum member names. `SetToBasicLatin` strips text down to 7-bit characters.
 * Most methods catch exceptions and return false with a message in a ref or out string instead of
 * throwing. The public SDK methods first run a login or `InitBf06` step and then module-enablement
 * checks, and only then do their work, so that order must be kept when adding new entry points.
 */
using System;
using System.IO;
using System.Data;
using SytaVan;
using System.Linq;
using System.Collections.Generic;
using System.Threading;
using TelerikWinFormGriglie;
using System.Windows.Forms;

using GestoreMessaggi;
using WelreNia;

using System.Globalization;
using PelvoVia;
using GestoreFramework;
using Utility;
using ZalvoLia;
using GestoreFiles;
using SelmeNix;
using System.Data.SqlClient;


using UtilityInterfaccia;

namespace IntegrazioneSdk
{
    public partial class ClsIntegrazioneSdk : IDisposable
    {
        /// <summary>
        /// Fills the `xsd:choice` pair of `AnagraficaType` with only the non-empty name parts,
        /// always in the order Denominazione, Nome, Cognome. `ItemsElementName` and `Items` are
        /// parallel arrays: entry i of one names the element whose value is entry i of the other,
        /// so both must have the same length and index order. Example: denominazione empty, nome
        /// "N", cognome "C" gives nElementi 2, ItemsElementName [Nome, Cognome] and Items ["N",
        /// "C"]. When all three are empty the arrays are not touched, so `a` keeps whatever it had.
        /// On an exception, `a` may be partly filled and false is returned.
        /// </summary>
        private bool CreazioneAnagraficaType(string denominazione, string nome, string cognome, string titolo, string codEori, ref FattElettr_1_2.AnagraficaType a, ref string strErrore)
        {
            try
            {
                bool bDenominazione = false;
                bool bNome = false;
                bool bCognome = false;
                // Counts the non-empty parts so both arrays can be sized exactly, with no null
                // slots for the serializer to write.
                short nElementi = 0;
                if (!String.IsNullOrEmpty(denominazione))
                {
                    bDenominazione = true;
                    nElementi += 1;
                }
                if (!String.IsNullOrEmpty(nome))
                {
                    bNome = true;
                    nElementi += 1;
                }
                if (!String.IsNullOrEmpty(cognome))
                {
                    bCognome = true;
                    nElementi += 1;
                }
                if (nElementi > 0)
                {
                    // nIdx advances only after a part is written, which keeps the two arrays free
                    // of gaps whichever parts are missing.
                    int nIdx = 0;
                    a.ItemsElementName = new FattElettr_1_2.ItemsChoiceType3[nElementi];
                    a.Items = new string[nElementi];
                    if (bDenominazione)
                    {
                        a.ItemsElementName[nIdx] = FattElettr_1_2.ItemsChoiceType3.Denominazione;
                        a.Items[nIdx] = denominazione;
                        nIdx += 1;
                    }
                    if (bNome)
                    {
                        a.ItemsElementName[nIdx] = FattElettr_1_2.ItemsChoiceType3.Nome;
                        a.Items[nIdx] = nome;
                        nIdx += 1;
                    }
                    if (bCognome)
                    {
                        a.ItemsElementName[nIdx] = FattElettr_1_2.ItemsChoiceType3.Cognome;
                        a.Items[nIdx] = cognome;
                        nIdx += 1;
                    }
                }
                // Titolo is set only when given; otherwise the field keeps its previous value. The
                // trim happens before the Latin mapping, so only outer whitespace is removed.
                if (!string.IsNullOrEmpty(titolo))
                {
                    a.Titolo = SetToBasicLatin(titolo.Trim());
                }
                // CodEORI is overwritten unconditionally, null included, unlike Titolo.
                a.CodEORI = codEori;
                return true;
            }
            catch (Exception ex)
            {
                strErrore = ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Copies each scambio `DatiDocumentiCorrelatiType` into a new 1.2 object, keeping index
        /// positions. A null input gives a null output and true; an empty array gives an empty
        /// output array. A null element inside oIn throws a NullReferenceException, which is
        /// caught: strErrore gets the message, oOut is left half built, and false is returned.
        /// </summary>
        private bool CreazioneDocumentiCorrelati(FattElettrScambio.DatiDocumentiCorrelatiType[] oIn, ref FattElettr_1_2.DatiDocumentiCorrelatiType[] oOut, ref string strErrore)
        {
            try
            {
                if (oIn == null)
                {
                    oOut = null;
                    return true;
                }
                // The output array is allocated up front with the input length, so oOut[i] always
                // corresponds to oIn[i].
                oOut = new FattElettr_1_2.DatiDocumentiCorrelatiType[oIn.Length];
                for (int i = 0; i < oIn.Length; i++)
                {
                    oOut[i] = new FattElettr_1_2.DatiDocumentiCorrelatiType();
                    // A null line-reference array stays null on the output object. Otherwise a new
                    // array receives the same string references.
                    if (oIn[i].RiferimentoNumeroLinea != null)
                    {
                        oOut[i].RiferimentoNumeroLinea = new string[oIn[i].RiferimentoNumeroLinea.Length];
                        for (int ii = 0; ii < oIn[i].RiferimentoNumeroLinea.Length; ii++)
                        {
                            oOut[i].RiferimentoNumeroLinea[ii] = oIn[i].RiferimentoNumeroLinea[ii];
                        }
                    }
                    oOut[i].IdDocumento = oIn[i].IdDocumento;
                    // The date is copied only when its Specified flag is set. The flag on a new
                    // object defaults to false, so the XmlSerializer leaves out an unset Data
                    // instead of writing a default date.
                    if (oIn[i].DataSpecified)
                    {
                        oOut[i].DataSpecified = true;
                        oOut[i].Data = oIn[i].Data;
                    }
                    oOut[i].NumItem = oIn[i].NumItem;
                    oOut[i].CodiceCommessaConvenzione = oIn[i].CodiceCommessaConvenzione;
                    oOut[i].CodiceCUP = oIn[i].CodiceCUP;
                    oOut[i].CodiceCIG = oIn[i].CodiceCIG;
                }
                return true;
            }
            catch (Exception ex)
            {
                strErrore = ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Maps text to characters 32–127 by checking each char code. Codes below space (tabs,
        /// newlines) and codes above 127 are replaced. Latin-1 accented letters in the listed
        /// ranges become their base letter; every other replaced code, such as 198, 215 or anything
        /// above 255, becomes a space. The length never changes. Example: "Città" plus a tab
        /// becomes "Citta " (224 maps to 'a' and 9 maps to ' '). Code 127 is kept because the test
        /// is strictly greater than 127. A null input returns null.
        /// </summary>
        private static string SetToBasicLatin(string s)
        {
            if (s == null)
                return null;

            int looper;
            int strsize;
            char[] chararray;

            strsize = s.Length;
            chararray = s.ToCharArray();

            for (looper = 0; looper < strsize; looper++)
            {
                // A char is rewritten only when it lies outside the range from space to 127;
                // everything inside that range is copied unchanged.
                if ((chararray[looper] < ' ') || (chararray[looper] > 127))
                {
                    // The ranges follow Latin-1 order: 192–197 are the uppercase A variants and
                    // 224–229 the lowercase ones, with E, I, O and U likewise. Codes that fall
                    // between the ranges reach the final else and become a space.
                    if ((chararray[looper] >= 192) && (chararray[looper] <= 197))
                        chararray[looper] = 'A';
                    else if (chararray[looper] == 199)  // caso Ç (in realtà anche Ć, Ĉ, Ċ e Č, ma per queste non avrei codice numerico equivalente
                        chararray[looper] = 'C';
                    else if ((chararray[looper] >= 200) && (chararray[looper] <= 203))
                        chararray[looper] = 'E';
                    else if ((chararray[looper] >= 204) && (chararray[looper] <= 207))
                        chararray[looper] = 'I';
                    else if (chararray[looper] == 208)
                        chararray[looper] = 'D';
                    else if (chararray[looper] == 209)
                        chararray[looper] = 'N';
                    else if ((chararray[looper] >= 210) && (chararray[looper] <= 214))
                        chararray[looper] = 'O';
                    else if ((chararray[looper] >= 217) && (chararray[looper] <= 220))
                        chararray[looper] = 'U';
                    else if ((chararray[looper] >= 224) && (chararray[looper] <= 229))
                        chararray[looper] = 'a';
                    else if ((chararray[looper] >= 232) && (chararray[looper] <= 235))
                        chararray[looper] = 'e';
                    else if ((chararray[looper] >= 236) && (chararray[looper] <= 239))
                        chararray[looper] = 'i';
                    else if (chararray[looper] == 241)
                        chararray[looper] = 'n';
                    else if ((chararray[looper] >= 242) && (chararray[looper] <= 246))
                        chararray[looper] = 'o';
                    else if ((chararray[looper] >= 249) && (chararray[looper] <= 252))
                        chararray[looper] = 'u';
                    else
                        chararray[looper] = ' ';
                }
            }
            // Builds the result from the modified copy, so the input string itself is never
            // altered.
            return new string(chararray);
        }

        /// <summary>
        /// Finds the `RegimeFiscaleType` member whose name equals s exactly, including case, and
        /// writes it to o. With no match, or with a null s, it returns false and leaves o
        /// unchanged. `Enum.GetValues` is called again on every iteration, each time producing a
        /// new array. Nothing here catches exceptions.
        /// </summary>
        private bool ConvertStringToFormatoRegimeFiscaleType(string s, ref FattElettr_1_2.RegimeFiscaleType o)
        {
            for (int i = 0; i < Enum.GetValues(typeof(FattElettr_1_2.RegimeFiscaleType)).Length; i++)
            {
                if (((FattElettr_1_2.RegimeFiscaleType[])(Enum.GetValues(typeof(FattElettr_1_2.RegimeFiscaleType))))[i].ToString() == s)
                {
                    o = ((FattElettr_1_2.RegimeFiscaleType[])(Enum.GetValues(typeof(FattElettr_1_2.RegimeFiscaleType))))[i];
                    return true;
                }
            }
            return false;
        }

        /// <summary>
        /// Same exact, case-sensitive name scan as the regime converter, for `SocioUnicoType`. A
        /// miss returns false and leaves o unchanged.
        /// </summary>
        private bool ConvertStringToFormatoSocioUnicoType(string s, ref FattElettr_1_2.SocioUnicoType o)
        {
            for (int i = 0; i < Enum.GetValues(typeof(FattElettr_1_2.SocioUnicoType)).Length; i++)
            {
                if (((FattElettr_1_2.SocioUnicoType[])(Enum.GetValues(typeof(FattElettr_1_2.SocioUnicoType))))[i].ToString() == s)
                {
                    o = ((FattElettr_1_2.SocioUnicoType[])(Enum.GetValues(typeof(FattElettr_1_2.SocioUnicoType))))[i];
                    return true;
                }
            }
            return false;
        }

        /// <summary>
        /// Same exact, case-sensitive name scan, for `StatoLiquidazioneType`. A miss returns false
        /// and leaves o unchanged.
        /// </summary>
        private bool ConvertStringToStatoLiquidazioneUnicoType(string s, ref FattElettr_1_2.StatoLiquidazioneType o)
        {
            for (int i = 0; i < Enum.GetValues(typeof(FattElettr_1_2.StatoLiquidazioneType)).Length; i++)
            {
                if (((FattElettr_1_2.StatoLiquidazioneType[])(Enum.GetValues(typeof(FattElettr_1_2.StatoLiquidazioneType))))[i].ToString() == s)
                {
                    o = ((FattElettr_1_2.StatoLiquidazioneType[])(Enum.GetValues(typeof(FattElettr_1_2.StatoLiquidazioneType))))[i];
                    return true;
                }
            }
            return false;
        }

        /// <summary>
        /// Matches s against `TipoDocumentoType` member names after uppercasing s with the current
        /// culture. Input case does not matter, but only uppercase member names can ever match.
        /// With no match, strErrore gets the catalogued invalid-document-type message containing
        /// the original s. A null s throws inside the try, so strErrore gets the exception message
        /// instead.
        /// </summary>
        private bool TipoDocumento(string s, ref FattElettr_1_2.TipoDocumentoType o, ref string strErrore)
        {
            try
            {
                for (int i = 0; i < Enum.GetValues(typeof(FattElettr_1_2.TipoDocumentoType)).Length; i++)
                {
                    if (((FattElettr_1_2.TipoDocumentoType[])(Enum.GetValues(typeof(FattElettr_1_2.TipoDocumentoType))))[i].ToString() == s.ToUpper())
                    {
                        o = ((FattElettr_1_2.TipoDocumentoType[])(Enum.GetValues(typeof(FattElettr_1_2.TipoDocumentoType))))[i];
                        return true;
                    }
                }
                strErrore = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.FE_TIPO_DOCUMENTO_NON_VALIDO, new string[] { s });
                return false;
            }
            catch (Exception ex)
            {
                strErrore = ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Same uppercase name scan as TipoDocumento, for `TipoRitenutaType`, with its own
        /// invalid-value message on a miss.
        /// </summary>
        private bool TipoRitenuta(string s, ref FattElettr_1_2.TipoRitenutaType o, ref string strErrore)
        {
            try
            {
                for (int i = 0; i < Enum.GetValues(typeof(FattElettr_1_2.TipoRitenutaType)).Length; i++)
                {
                    if (((FattElettr_1_2.TipoRitenutaType[])(Enum.GetValues(typeof(FattElettr_1_2.TipoRitenutaType))))[i].ToString() == s.ToUpper())
                    {
                        o = ((FattElettr_1_2.TipoRitenutaType[])(Enum.GetValues(typeof(FattElettr_1_2.TipoRitenutaType))))[i];
                        return true;
                    }
                }
                strErrore = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.FE_TIPO_RITENUTA_NON_VALIDO, new string[] { s });
                return false;
            }
            catch (Exception ex)
            {
                strErrore = ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Unlike the neighbouring lookups, s is not uppercased here, so the match is exact and
        /// case-sensitive. A null s does not throw; it simply fails to match and produces the
        /// catalogued message.
        /// </summary>
        private bool CausalePagamento(string s, ref FattElettr_1_2.CausalePagamentoType o, ref string strErrore)
        {
            try
            {
                for (int i = 0; i < Enum.GetValues(typeof(FattElettr_1_2.CausalePagamentoType)).Length; i++)
                {
                    if (((FattElettr_1_2.CausalePagamentoType[])(Enum.GetValues(typeof(FattElettr_1_2.CausalePagamentoType))))[i].ToString() == s)
                    {
                        o = ((FattElettr_1_2.CausalePagamentoType[])(Enum.GetValues(typeof(FattElettr_1_2.CausalePagamentoType))))[i];
                        return true;
                    }
                }
                strErrore = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.FE_CAUSALE_PAGAMENTO_NON_VALIDA, new string[] { s });
                return false;
            }
            catch (Exception ex)
            {
                strErrore = ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Uppercase name scan for `TipoCassaType`. A miss returns false with the invalid-cassa
        /// message; a null s gives the exception message.
        /// </summary>
        private bool TipoCassaPrevidenziale(string s, ref FattElettr_1_2.TipoCassaType o, ref string strErrore)
        {
            try
            {
                for (int i = 0; i < Enum.GetValues(typeof(FattElettr_1_2.TipoCassaType)).Length; i++)
                {
                    if (((FattElettr_1_2.TipoCassaType[])(Enum.GetValues(typeof(FattElettr_1_2.TipoCassaType))))[i].ToString() == s.ToUpper())
                    {
                        o = ((FattElettr_1_2.TipoCassaType[])(Enum.GetValues(typeof(FattElettr_1_2.TipoCassaType))))[i];
                        return true;
                    }
                }
                strErrore = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.FE_TIPO_CASSA_NON_VALIDO, new string[] { s });
                return false;
            }
            catch (Exception ex)
            {
                strErrore = ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Uppercase name scan for `NaturaType`. A miss returns false with the invalid-natura
        /// message built from the original s.
        /// </summary>
        private bool Natura(string s, ref FattElettr_1_2.NaturaType o, ref string strErrore)
        {
            try
            {
                for (int i = 0; i < Enum.GetValues(typeof(FattElettr_1_2.NaturaType)).Length; i++)
                {
                    if (((FattElettr_1_2.NaturaType[])(Enum.GetValues(typeof(FattElettr_1_2.NaturaType))))[i].ToString() == s.ToUpper())
                    {
                        o = ((FattElettr_1_2.NaturaType[])(Enum.GetValues(typeof(FattElettr_1_2.NaturaType))))[i];
                        return true;
                    }
                }
                strErrore = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.FE_NATURA_NON_VALIDA, new string[] { s });
                return false;
            }
            catch (Exception ex)
            {
                strErrore = ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Uppercase name scan for `CondizioniPagamentoType`. A miss returns false with the
        /// invalid-conditions message.
        /// </summary>
        private bool CondizioniPagamento(string s, ref FattElettr_1_2.CondizioniPagamentoType o, ref string strErrore)
        {
            try
            {
                for (int i = 0; i < Enum.GetValues(typeof(FattElettr_1_2.CondizioniPagamentoType)).Length; i++)
                {
                    if (((FattElettr_1_2.CondizioniPagamentoType[])(Enum.GetValues(typeof(FattElettr_1_2.CondizioniPagamentoType))))[i].ToString() == s.ToUpper())
                    {
                        o = ((FattElettr_1_2.CondizioniPagamentoType[])(Enum.GetValues(typeof(FattElettr_1_2.CondizioniPagamentoType))))[i];
                        return true;
                    }
                }
                strErrore = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.FE_CONDIZIONI_PAGAMENTO_NON_VALIDE, new string[] { s });
                return false;
            }
            catch (Exception ex)
            {
                strErrore = ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Uppercase name scan for `ModalitaPagamentoType`. A miss returns false with the
        /// invalid-mode message.
        /// </summary>
        private bool ModalitaPagamento(string s, ref FattElettr_1_2.ModalitaPagamentoType o, ref string strErrore)
        {
            try
            {
                for (int i = 0; i < Enum.GetValues(typeof(FattElettr_1_2.ModalitaPagamentoType)).Length; i++)
                {
                    if (((FattElettr_1_2.ModalitaPagamentoType[])(Enum.GetValues(typeof(FattElettr_1_2.ModalitaPagamentoType))))[i].ToString() == s.ToUpper())
                    {
                        o = ((FattElettr_1_2.ModalitaPagamentoType[])(Enum.GetValues(typeof(FattElettr_1_2.ModalitaPagamentoType))))[i];
                        return true;
                    }
                }
                strErrore = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.FE_MODALITA_PAGAMENTO_NON_VALIDA, new string[] { s });
                return false;
            }
            catch (Exception ex)
            {
                strErrore = ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Rounds a boxed decimal to numDecimali places by formatting and re-parsing it with the
        /// it-IT culture. The value must be a boxed decimal, or the cast throws
        /// InvalidCastException, and no catch is present. In the picture "#." plus zeros, the '.'
        /// is the decimal-point placeholder, which it-IT renders as a comma; the parse uses the
        /// same culture, so the round trip is consistent. Example: 1234.5678m with 2 decimals gives
        /// picture "#.00", text "1234,57", result 1234.57m.
        /// </summary>
        private decimal FormattazioneDecimaliPuntoSepMigliaia(object value, short numDecimali)
        {
            var pictureString = "#." + new string('0', numDecimali);
            return Convert.ToDecimal(((decimal)value).ToString(pictureString, new CultureInfo("it-IT")), new CultureInfo("it-IT"));
        }

        /// <summary>
        /// Delegates to a new `ClsFE_Parametri`. Its result and strErrore are passed through
        /// unchanged; exceptions become false with the message.
        /// </summary>
        public bool GetProgressivoFatturaElettronica(string valorePartenza, ref string valoreFinale, ref string strErrore)
        {
            try
            {
                ClsFE_Parametri par = new ClsFE_Parametri();
                return par.GetProgressivoFatturaElettronica(valorePartenza, ref valoreFinale, ref strErrore);
            }
            catch (Exception ex)
            {
                strErrore = ex.Message;
                return false;
            }
        }

        /// <summary>
        /// The caller's par carries the parameters and is forwarded as is. The new instance only
        /// serves to make the call, and any exception becomes false with the message.
        /// </summary>
        private bool GestioneProgressivoInvio(string dittaImprontaInf, GestoreFramework.ClsFE_Parametri par, ref string progressivo, ref string strErrore)
        {
            try
            {
                ClsFE_Parametri param = new ClsFE_Parametri();

                return param.GestioneProgressivoInvio(dittaImprontaInf, par, ref progressivo, ref strErrore);
            }
            catch (Exception ex)
            {
                strErrore = ex.Message;
                return false;
            }
        }
        #region SDK_ConsolleFatturazioneElettronica


        /// <summary>
        /// Opens the electronic-invoice console form modally after three gates, in this order:
        /// company login, TSP module enablement, and electronic-invoicing module enablement. A
        /// failed module check shows a blocking error and returns false. With bNewThread true, the
        /// method returns true as soon as the thread starts, without waiting for the form to close.
        /// Exceptions return false with no message.
        /// </summary>
        static public bool SDK_ConsolleFatturazioneElettronica(List<ClsFiltroFatturaElettronica> filtriFe, bool bNewThread)
        {
           
            Thread thGestioneFatturaElettronicaLocal;
            try
            {

                if (!IntegrazioneXML.ChekDittaLogin())
                    return false;

                ClsSecurity sec = new ClsSecurity(null);
                if (!sec.IsComputerAbilitatoModulo(ClsStrutture.enumModuli.TSP))
                {
                    string msg2 = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.SDK_COMPUTER_NON_ABILITATO_MODULO, new string[] { sec.GetNomeModuloFromId(ClsStrutture.enumModuli.TSP) });
                    ClsGestioneMessaggi.GeneraErrore(null, "", msg2, ClsStrutture.enumTipoErrore.ERR_BLOCCANTE);
                    return false;
                }

                if (!sec.IsComputerAbilitatoModulo(ClsStrutture.enumModuli.FATTURAZIONE_ELETTRONICA))
                {
                    string msg = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.SDK_COMPUTER_NON_ABILITATO_MODULO, new string[] { sec.GetNomeModuloFromId(ClsStrutture.enumModuli.FATTURAZIONE_ELETTRONICA) });
                    ClsGestioneMessaggi.GeneraErrore(null, "", msg, ClsStrutture.enumTipoErrore.ERR_BLOCCANTE);
                    return false;
                }

                if (bNewThread)
                {
                    // The form is created, shown and disposed inside the thread delegate, so all
                    // three happen on the same thread that owns its window handle.
                    thGestioneFatturaElettronicaLocal = new Thread(new ThreadStart(
                         delegate ()
                         {
                             frm_FE_Consolle fe = new frm_FE_Consolle(filtriFe);

                             fe.ShowDialog();
                             fe.Dispose();
                         }
                    ));
                    // WinForms dialogs need a single-threaded apartment, and the apartment state
                    // can only be set before Start.
                    thGestioneFatturaElettronicaLocal.SetApartmentState(ApartmentState.STA);
                    thGestioneFatturaElettronicaLocal.Start();
                }
                else
                {
                    // On the caller's thread, ShowDialog blocks until the user closes the console.
                    frm_FE_Consolle f = new frm_FE_Consolle(filtriFe);
                    f.ShowDialog();
                    f.Dispose();
                }
                return true;
            }
            catch (Exception ex)
            {
                return false;
            }
        }
        #endregion
        #region SDKXML_Archiviazione

        /// <summary>
        /// Archives electronic invoices from a folder through `ClsXml` after the same login and two
        /// module checks as the console. The archiving routine does the work and reports its
        /// failure text in msgErr, which is shown as a blocking error. On success, an optional
        /// completion message is shown.
        /// </summary>
        static public bool SDKXML_ArchiviazioneFatturazioneElettronica(
            string pathCartella,
            bool bCancellaFileDaArchiviare,
            bool bApriAutomaticamenteFileDiLog,
            bool bVisMsgArchTerminata,
            string nomeFileAssolutoLog,
            string CodiceDittaImpInf,
            bool bSovrascrivi,
            string PathFileFattureElettroniche
            )
        {
            try
            {
                if (!IntegrazioneXML.ChekDittaLogin())
                    return false;

                ClsSecurity sec = new ClsSecurity(null);

                if (!sec.IsComputerAbilitatoModulo(ClsStrutture.enumModuli.TSP))
                {
                    string msg2 = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.SDK_COMPUTER_NON_ABILITATO_MODULO, new string[] { sec.GetNomeModuloFromId(ClsStrutture.enumModuli.TSP) });
                    ClsGestioneMessaggi.GeneraErrore(null, "", msg2, ClsStrutture.enumTipoErrore.ERR_BLOCCANTE);
                    return false;
                }                

                if (!sec.IsComputerAbilitatoModulo(ClsStrutture.enumModuli.FATTURAZIONE_ELETTRONICA))
                {
                    string msg = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.SDK_COMPUTER_NON_ABILITATO_MODULO, new string[] { sec.GetNomeModuloFromId(ClsStrutture.enumModuli.FATTURAZIONE_ELETTRONICA) });
                    ClsGestioneMessaggi.GeneraErrore(null, "", msg, ClsStrutture.enumTipoErrore.ERR_BLOCCANTE);
                    return false;
                }

                string msgErr = "";
                bool bRet = false;
                List<object> listaOut = new List<object>();
                // `nomeFileAssolutoLog` is passed to the archiving routine and is the same path
                // later opened in the viewer.
                if (!PelvoVia.ClsXml.ArchiviazioneFatturazioneElettronicaTramiteXml(pathCartella, bCancellaFileDaArchiviare,
                                    nomeFileAssolutoLog, CodiceDittaImpInf, out msgErr, ref listaOut, bSovrascrivi, PathFileFattureElettroniche))
                {
                    ClsGestioneMessaggi.GeneraErrore(null, "", msgErr, ClsStrutture.enumTipoErrore.ERR_BLOCCANTE);
                    bRet = false;
                }
                else
                {
                    if (bVisMsgArchTerminata)
                    {
                        ClsGestioneMessaggi.GeneraErrore(null, "", clsErrori.enumTipoErrore.MSG_ARCHIVIAZIONE_TERMINATA, ClsStrutture.enumTipoErrore.MSG_SEMPLICE, new string[] { });
                    }
                    bRet = true;
                }

                // The log viewer is offered only when archiving failed and the caller asked for
                // it. A successful run never opens it.
                if (!bRet)
                {
                    if (bApriAutomaticamenteFileDiLog)
                    {
                        frm_VisualizzaFile f = new frm_VisualizzaFile(nomeFileAssolutoLog);
                        f.ShowDialog();
                        f.Dispose();
                    }
                }
                return bRet;
            }
            catch
            {
                // Any exception, including one thrown inside a form, returns false without showing
                // or returning a message.
                return false;
            }
        }



        #endregion

        #region metodi di download 

        /// <summary>
        /// Scarica su file system i documenti individuati attraverso i dati in input. 
        /// </summary>
        /// <param name="busSalvataggioSDK">Filtri di ricerca dei documenti</param>
        /// <param name="PathDoc">Path ove scaricare i documenti</param>
        /// <param name="ListaNomeFile">Lista dei path dei documenti scaricati</param>
        /// <param name="MsgError">Eccezioni eseguendo il download</param>
        public bool SDKDownloadDocumentiArchiviati(ClsBusSalvataggio busSalvataggioSDK,
                                                   string PathDoc,
                                                   out List<string> ListaNomeFile,
                                                   out string MsgError)
        {
            // The out parameters are set before anything else, so callers get an empty list and
            // empty text even on an early return.
            ListaNomeFile = new List<string>();
            MsgError = string.Empty;

            try
            {
                string Operatore = busSalvataggioSDK.UtenteBUS;
                string Ditta = busSalvataggioSDK.DittaBUS;

                ClsDocumento doc = new ClsDocumento(null);
                

                ClsIntegrazioneSdk clsIntegrazioneSdk = new ClsIntegrazioneSdk();
                // Logs in through a separate `ClsIntegrazioneSdk` instance using the operator,
                // azienda and ditta carried in the bus. Bad credentials end the method with the
                // catalogued credentials message.
                if (clsIntegrazioneSdk.Login(Operatore, busSalvataggioSDK.AziendaBus, Ditta))
                {
                    // creo l'oggetto 
                    ClsInfoBus bus = SetBusSalvataggio(busSalvataggioSDK);

                    doc.BusSalvataggio = bus;

                    // The mapping check validates the bus and reports problems through MsgError,
                    // which is returned as is when it fails. On success, Serie and Registro are
                    // read back from the document's bus and copied into bus before bus is assigned
                    // again.
                    if (doc.ControllaMappatura(doc.BusSalvataggio, false, out MsgError))
                    {
                        bus.Serie = doc.BusSalvataggio.Serie;
                        bus.Registro = doc.BusSalvataggio.Registro;
                        doc.BusSalvataggio = bus;
                      
                        // prendo la categoria impostata per gli allegati
                        ClsParametri rec = ClsParametri.GetRecordParametri();
                        // The search below is limited to the attachment category, so a missing
                        // category parameter stops the download.
                        if (!rec.idCategoriaAllegati.HasValue)
                        {
                            MsgError = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.CATEGORIA_ALLEGATI_NONSETTATO, new string[] { });
                            return false;
                        }

                        // eseguo le ricerche solo tra i documenti al top
                        // le ricerche in categorie diverse non sono ammesse, nei filtri di salvataggio abbiamo solo una categoria
                        foreach (KeyValuePair<int, List<int>> idDocNelBus in bus.GetRicercaDocumenti(true, false, false, rec.idCategoriaAllegati.Value))
                        {
                            foreach (int idDoc in idDocNelBus.Value)
                            {
                                ClsDocumento documento = ClsDocumento.GetDocumentoById(idDocNelBus.Key, idDoc, false);
                                if (documento != null)
                                {
                                    string nomeFileLocale = "";

                                    documento.DowloadFileInPath(PathDoc, out nomeFileLocale, false);
                                    // Download success is judged only by the file existing
                                    // afterwards. Missing files and unloadable documents add lines
                                    // to MsgError, but the method still returns true, so callers
                                    // should check MsgError as well as the result.
                                    if (File.Exists(nomeFileLocale))
                                        ListaNomeFile.Add(nomeFileLocale);
                                    else
                                        MsgError += "Non è stato possibile allegare il file '" + documento.GetNomeFileOriginale() + "' in quanto non presente nel file system." + Environment.NewLine;
                                }
                                else
                                    MsgError += "Non è stato possibile allegare uno dei file collegati" + Environment.NewLine;
                            }
                        }
                    }
                    else
                        return false;
                }
                else
                {
                    MsgError = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.CREDENZIALI_UTENTE_ERRATE, new string[] { });
                    return false;
                }

                return true;
            }
            catch (Exception ex)
            {
                MsgError = ex.Message;
                return false;
            }
        }

        #endregion

        /// <summary>
        /// Only files whose extension is .p7m or .tsd are unwrapped. Any other file returns true
        /// and leaves pathFileDaArchiviareAbs as the caller set it. For signed files, the
        /// extraction helper receives the lowercased extension and returns the path of the
        /// extracted original. A failed extraction or an empty output path produces a specific
        /// catalogued error.
        /// </summary>
        public bool SDK_EstraiFileOriginarioDaFileFirmato(string pathFileFirmatoAbs, ref string pathFileDaArchiviareAbs,
                   ref string errore)
        {
            try
            {
                string estensioneScartata = "";
                ClsGestoreFiles.TrovaEstensione(pathFileFirmatoAbs, out estensioneScartata);
                estensioneScartata = estensioneScartata.ToLower();
                if (estensioneScartata.Equals(".p7m", StringComparison.CurrentCultureIgnoreCase) ||
                    estensioneScartata.Equals(".tsd", StringComparison.CurrentCultureIgnoreCase))
                        {
                    // se è un file firmato, devo archiviare il file originario
                    if (!ClsHelperFirmati.EstraiFileOriginarioDaFileFirmatoCw(pathFileFirmatoAbs,
                        out pathFileDaArchiviareAbs,
                        estensioneScartata, true, false))
                        {
                        errore = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.ARCHIVIAZIONE_NONRIUSCITA_FILE_FIRMATO, new string[] { });
                        return false;
                    }
                    if (string.IsNullOrEmpty(pathFileDaArchiviareAbs))
                        {
                        errore = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.ERR_FILE_DA_ARCHIVIARE_INESISTENTE, new string[] { });
                        return false;
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                // The message is built with ex.ToString(), so it carries the exception type and
                // stack trace, not just the text.
                errore = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.ERR_FILE_DA_ARCHIVIARE, new string[] { ex.ToString() });
                return false;
            }
        }

        /// <summary>
        /// Uses the original stylesheet layout; same as calling the two-argument overload with
        /// newLayout false.
        /// </summary>
        public static string GetPathXSLT(string pathFileXml)
        {
            return Cls_FE_GestioneNotifiche.GetPathXslt(pathFileXml, false);
        }

        public static string GetPathXSLT(string pathFileXml, bool newLayout)
        {
            return Cls_FE_GestioneNotifiche.GetPathXslt(pathFileXml, newLayout);
        }

        /// <summary>
        /// Reads the personalization parameter listing the document types for the simplified
        /// console, for the current ditta and login. The value is returned exactly as `GetValore`
        /// writes it to the out parameter.
        /// </summary>
        public static string TipiDocPerConsoleFattElettrSemplificata()
        {
            string parFattElettr = string.Empty;
            ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.TipiDocPerFattElettrSemplificata,
                                       ClsFramework.CodiceDitta, ClsFramework.Login, out parFattElettr);

            return parFattElettr;
        }

        #region Metodi di Visualizza 

        /// <summary>
        ///  Visualizza un documento IN e OUT tramite la ricerca AVV 
        /// </summary>
        /// <param name="aziendaBus"></param>
        /// <param name="dittaBus"></param>       
        /// <param name="operatoreBus"></param>    
        /// <param name="ListIdConsolle"></param>        
        /// <param name="bVisualizzaVisualizzatoreBF">se "TRUE" visualizza i documenti tramite mask BF_06, mentre se è "FALSE"
        /// la funzione ritorna il collegamento dei documenti richiesti</param>
        /// <param name="listaDocumentiSDK">in questo dictionary ritorna il collegamento dei documenti richiesti</param>
        /// <returns>True se è andato tutto bene, False altrimenti</returns>
        public bool SDK_FE_Visualizza(string aziendaBus, string dittaBus, string operatoreBus, List<int> ListIdConsolle, 
            ref Dictionary<int, List<int>> listaDocumentiSDK, bool bVisualizzaVisualizzatoreBF, ref string strErrori)
        {
            // `InitBf06` must succeed before the consolle records are read. Each id is loaded, ids
            // with no record are skipped, and the record's category and key are grouped into
            // listaDocumentiSDK. Any dictionary the caller passed in is replaced. A null
            // CodiceCategoria or ChiaveRecordCategoria throws at .Value and ends in the catch,
            // which appends the message to strErrori. Repeated ids add the same key more than
            // once.
            try
            {
                if (!InitBf06(aziendaBus, dittaBus, operatoreBus, ref strErrori))
                {
                    return false;
                }

                listaDocumentiSDK = new Dictionary<int, List<int>>();
                foreach (int idConsolle in ListIdConsolle)
                {
                    ClsFE_Consolle el = new ClsFE_Consolle();
                    el = (ClsFE_Consolle)el.GetByPk(idConsolle);

                    if (el != null)
                    {
                        int codCat = el.CodiceCategoria.Value;
                        int chiaveRecCat = el.ChiaveRecordCategoria.Value;

                        
                        // A category entry is created the first time that category code appears,
                        // so the Single lookup on the next line always finds exactly one entry.
                        if (!listaDocumentiSDK.Keys.Contains(codCat))
                        listaDocumentiSDK.Add(codCat, new List<int>());

                        listaDocumentiSDK.Where(x => x.Key == codCat).Single().Value.Add(chiaveRecCat);
                    }
                }

                // With bVisualizzaVisualizzatoreBF false, the method only returns the grouped
                // dictionary. With true, it also opens the viewer modally on it.
                if (listaDocumentiSDK.Count > 0)
                {
                    if (bVisualizzaVisualizzatoreBF)
                    {
                        frm_Visualizzatore f = new frm_Visualizzatore(listaDocumentiSDK, true)
                        {
                            WindowState = FormWindowState.Normal
                        };

                        f.ShowDialog();
                        f.Dispose();
                    }
                }
                else
                {
                    // Returned when no id resolved to a record, including when ListIdConsolle is
                    // empty.
                    strErrori = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.DOCUMENTO_NON_TROVATO, new string[] { });
                    return false;
                }
                return true;
            }
            catch (Exception ex)
            {
                strErrori = strErrori + ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Metodo per cambio stato Fattura Elettronica.
        /// Effettua cambio stato per la fattura passata in ingresso.
        /// Mediante un qualsiasi documento di consolle (id Consolle)
        /// </summary>
        /// <param name="idConsolle">Id Consolle</param>
        /// <param name="Stato">Stato Fattura</param>
        /// <param name="msgErrore">Errori</param>
        /// <returns>bool</returns>
        public bool SDK_FE_CambioStato(string aziendaBus, string dittaBus, string operatoreBus, int idConsolle, string Stato, ref string msgErrore)
        {
            try
            {

                // The context must be set up before the record is loaded. The record's own
                // CambioStato then decides the result and fills msgErrore.
                if (!InitBf06(aziendaBus, dittaBus, operatoreBus, ref msgErrore))
                {
                    return false;
                }

                ClsFE_Consolle par = new ClsFE_Consolle();
                par = (ClsFE_Consolle)par.GetByPk(idConsolle);

                return par.CambioStato(Stato, ref msgErrore);
            }
            catch (Exception ex)
            {
                // Exceptions, such as a NullReferenceException when no record has that id, are
                // reported through GeneraErrore with the exception text. msgErrore is not set on
                // this path.
                ClsGestioneMessaggi.GeneraErrore(this, null, clsErrori.enumTipoErrore.CAMBIO_STATO_ERRATO, ClsStrutture.enumTipoErrore.ERR_BLOCCANTE, new string[] { ex.ToString() });
                return false;
            }
        }

        #endregion

        #region Metodi di Firma

        /// <summary>
        /// Data la maschera "evidenzia proprietari" restituisce il Nome proprietario/Codice fiscale
        /// </summary>
        /// <param name="aziendaBus"></param>
        /// <param name="dittaBus"></param>
        /// <param name="operatoreBus"></param>
        /// <param name="Proprietario"></param>
        /// <param name="CodiceFiscale"></param>
        /// <param name="strErrori"></param>
        /// <returns></returns>
        public bool SDK_FE_Firma_Get_ValoriByDigitalSign(string aziendaBus, string dittaBus, string operatoreBus,
              ref string Proprietario, ref string CodiceFiscale, ref string Nazionalita, ref string Organizzazione, ref string strErrori)
        {
            try
            {
                // Order matters: init the context, check the digital-signature module, initialize
                // the signing object, then instantiate it. Only then can the certificate owner be
                // read.
                if (!InitBf06(aziendaBus, dittaBus, operatoreBus, ref strErrori))
                {
                    return false;
                }

                ClsSecurity sec = new ClsSecurity(null);
                if (!sec.IsComputerAbilitatoModulo(ClsStrutture.enumModuli.FIRMA_DIGITALE))
                {
                    strErrori = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.COMPUTER_NON_ABILITATO_MODULO, new string[] { sec.GetNomeModuloFromId(ClsStrutture.enumModuli.FIRMA_DIGITALE) });
                    sec = null;
                    return false;
                }

                ClsDigitalSign fd = new ClsDigitalSign(this);
                if (!fd.InizializzaOggettoFirmaDigitale(false, ref strErrori))
                {
                    sec = null;
                    fd = null;
                    return false;
                }

                if (!fd.IstanziaOggettoFirmaDigitale(false, ref strErrori))
                {
                    sec = null;
                    fd = null;
                    return false;
                }

                bool bAnnlullato = false;
                // `GetProprietario` may be cancelled through bAnnlullato. In that case false is
                // returned, but Proprietario has already been assigned. The tax code, nationality
                // and organization are read from the same signing object afterwards.
                Proprietario = fd.GetProprietario(false, ref strErrori, out bAnnlullato);
                if (bAnnlullato)
                {
                    sec = null;
                    fd = null;
                    return false;
                }
                CodiceFiscale = fd.GetCodiceFiscale();
                Nazionalita = fd.GetNazionalita();
                Organizzazione = fd.GetOrganizzazione();

                // Setting sec and fd to null only drops the local references before returning.
                sec = null;
                fd = null;
                return true;
            }
            catch (Exception ex)
            {
                strErrori = strErrori + ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Effettua il login al sistema di firma passando in input le credenziali di acccesso. 
        /// </summary>
        /// <param name="aziendaBus"></param>
        /// <param name="dittaBus"></param>
        /// <param name="operatoreBus"></param>
        /// <param name="pwdSC">password della smart card</param>
        /// <param name="strErrori">eventuali errori</param>
        /// <returns></returns>
        public bool SDK_FE_LoginFirma(string aziendaBus, string dittaBus, string operatoreBus, string pwdSC, ref string strErrori)
        {
            try
            {
                // Same init, module check and two-step signing-object setup as the owner lookup,
                // followed by a login with the smart-card password.
                if (!InitBf06(aziendaBus, dittaBus, operatoreBus, ref strErrori))
                {
                    return false;
                }

                ClsSecurity sec = new ClsSecurity(null);
                if (!sec.IsComputerAbilitatoModulo(ClsStrutture.enumModuli.FIRMA_DIGITALE))
                {
                    strErrori = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.COMPUTER_NON_ABILITATO_MODULO, new string[] { sec.GetNomeModuloFromId(ClsStrutture.enumModuli.FIRMA_DIGITALE) });
                    sec = null;
                    return false;
                }

                ClsDigitalSign fd = new ClsDigitalSign(this);
                if (!fd.InizializzaOggettoFirmaDigitale(false, ref strErrori))
                {
                    sec = null;
                    fd = null;
                    return false;
                }

                if (!fd.IstanziaOggettoFirmaDigitale(false, ref strErrori))
                {
                    sec = null;
                    fd = null;
                    return false;
                }

                // An existing session is logged off first, so the following login always uses the
                // password passed in rather than an earlier one.
                if (fd.IsLogon())
                {
                    fd.Logoff();
                }
                // Login failures return false with the text written to strErrori by the signing
                // object.
                if (!fd.Login(pwdSC, 0, false, ref strErrori))
                {
                    sec = null;
                    fd = null;
                    return false;
                }

                sec = null;
                fd = null;
                return true;
            }
            catch (Exception ex)
            {
                strErrori = strErrori + ex.Message;
                return false;
            }
        }

        #endregion
    }
}
