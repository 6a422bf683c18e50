/*
 * Converts an invoice held in the FattElettrScambio model into the FattElettr_1_2 model. Where the
 * input header lacks a section, it fills the gap from a ClsFE_Parametri settings object. The
 * method builds header sections first (transmission, seller, fiscal representative, buyer, third
 * party), then converts the first body element. Each output node is created fresh and its fields
 * are copied, converted or formatted. Enum-like values go through conversion helpers that report
 * through one shared detail string. Each failed check appends to a single error text rather than
 * stopping the run, and success is decided from that text at the end.
 */
using FattElettr_1_2;
using GestoreFramework;
using GestoreMessaggi;
using WelreNia;
using System;
using System.Xml.Serialization;
using Utility;

namespace IntegrazioneSdk
{
    public partial class ClsIntegrazioneSdk : IDisposable
    {
        #region [ metodi ]

        /// <summary>
        /// Returns true with a complete objOut when no check failed. When a check fails it returns
        /// false and puts the accumulated messages in strErrori, but objOut still holds the whole
        /// partly filled tree, because header and body are attached before the final test. When a
        /// step throws, strErrori gets the exception text and objOut keeps whatever had been
        /// attached by then, possibly only an empty root. strErrori is written only on the two
        /// failure paths, so on success its incoming value is left as it was.
        /// </summary>
        private bool CreazioneOggettoFatturazioneElettronica(FattElettrScambio.FatturaElettronicaType objIn, ClsFE_Parametri par, out FatturaElettronicaType objOut, ref string strErrori)
        {
            // An out parameter must be assigned on every path, so it is set here before anything
            // inside the try can throw.
            objOut = null;
            try
            {
                // strErr starts null. String += treats null as empty, so the first message simply
                // becomes its content, and the IsNullOrEmpty test at the end covers the case where
                // nothing was appended.
                string strErr = null;
                // One detail buffer is passed by ref to every conversion helper below. Whatever a
                // helper leaves in it is the detail appended to that helper's error message.
                string strDettaglio = "";
                objOut = new FatturaElettronicaType();

                // The root version depends only on the ClientePrivato flag: true gives FPR12,
                // false gives FPA12. The transmission format set further down follows its own
                // rules and is not derived from this value.
                if (objIn.FatturaElettronicaHeader.ClientePrivato)
                {
                    objOut.versione = FormatoTrasmissioneType.FPR12;
                }
                else
                {
                    objOut.versione = FormatoTrasmissioneType.FPA12;
                }
                // The header is built in a local and attached to objOut only after all header
                // sections are done. An exception while building it therefore leaves objOut
                // without a header.
                FatturaElettronicaHeaderType FatturaElettronicaHeader = new FatturaElettronicaHeaderType();

                #region [ Creazione DatiTrasmissioneType ]
                // IdTrasmittente is created before the branch, so the output always has this node,
                // even when neither input nor parameters supply its fields.
                FatturaElettronicaHeader.DatiTrasmissione = new DatiTrasmissioneType();
                FatturaElettronicaHeader.DatiTrasmissione.IdTrasmittente = new IdFiscaleType();

                // When the input carries its own transmission data, it is copied as given and
                // nothing in it is validated. The parameter-based branch with its checks runs only
                // when this node is null.
                if (objIn.FatturaElettronicaHeader.DatiTrasmissione != null)
                {
                    if (objIn.FatturaElettronicaHeader.DatiTrasmissione.IdTrasmittente != null)
                    {
                        FatturaElettronicaHeader.DatiTrasmissione.IdTrasmittente.IdCodice = objIn.FatturaElettronicaHeader.DatiTrasmissione.IdTrasmittente.IdCodice;
                        FatturaElettronicaHeader.DatiTrasmissione.IdTrasmittente.IdPaese = objIn.FatturaElettronicaHeader.DatiTrasmissione.IdTrasmittente.IdPaese;
                    }
                    // Only an input format equal to FPA12 maps to FPA12. Every other value of the
                    // input enum maps to FPR12.
                    if (objIn.FatturaElettronicaHeader.DatiTrasmissione.FormatoTrasmissione == FattElettrScambio.FormatoTrasmissioneType.FPA12)
                    {
                        FatturaElettronicaHeader.DatiTrasmissione.FormatoTrasmissione = FormatoTrasmissioneType.FPA12;
                    }
                    else
                    {
                        FatturaElettronicaHeader.DatiTrasmissione.FormatoTrasmissione = FormatoTrasmissioneType.FPR12;
                    }
                    // In this branch the recipient code comes from DatiTrasmissione itself, not
                    // from the header-level CodiceDestinatario that the fallback branch uses.
                    FatturaElettronicaHeader.DatiTrasmissione.CodiceDestinatario = objIn.FatturaElettronicaHeader.DatiTrasmissione.CodiceDestinatario;

                    // The PEC still comes from the header-level PECClientePrivato. It is written
                    // only when non-empty, so no empty PEC element is produced.
                    if (!string.IsNullOrEmpty(objIn.FatturaElettronicaHeader.PECClientePrivato))
                        FatturaElettronicaHeader.DatiTrasmissione.PECDestinatario = objIn.FatturaElettronicaHeader.PECClientePrivato;

                    // The contacts node is created whenever the input has one, even if both fields
                    // turn out empty. Phone and email are then copied one by one, each skipped
                    // when empty, with no SetToBasicLatin on the phone here.
                    if (objIn.FatturaElettronicaHeader.DatiTrasmissione.ContattiTrasmittente != null)
                    {
                        FatturaElettronicaHeader.DatiTrasmissione.ContattiTrasmittente = new ContattiTrasmittenteType();
                        if (!string.IsNullOrEmpty(objIn.FatturaElettronicaHeader.DatiTrasmissione.ContattiTrasmittente.Telefono))
                            FatturaElettronicaHeader.DatiTrasmissione.ContattiTrasmittente.Telefono = objIn.FatturaElettronicaHeader.DatiTrasmissione.ContattiTrasmittente.Telefono;
                        if (!string.IsNullOrEmpty(objIn.FatturaElettronicaHeader.DatiTrasmissione.ContattiTrasmittente.Email))
                            FatturaElettronicaHeader.DatiTrasmissione.ContattiTrasmittente.Email = objIn.FatturaElettronicaHeader.DatiTrasmissione.ContattiTrasmittente.Email;
                    }
                }
                else
                {
                    // Fallback branch: the transmitter identity comes from configuration. A
                    // missing code or country adds its own error but does not stop the remaining
                    // checks, so one run can report several missing settings at once.
                    if (string.IsNullOrEmpty(par.Tramisttente_IdCodice))
                        strErr += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.FEI_DatiXMLTramEmpty);
                    else
                        FatturaElettronicaHeader.DatiTrasmissione.IdTrasmittente.IdCodice = par.Tramisttente_IdCodice;

                    if (string.IsNullOrEmpty(par.Tramisttente_IdPaese))
                        strErr += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.FEI_DatiXMLTramPaeEmpty);
                    else
                        FatturaElettronicaHeader.DatiTrasmissione.IdTrasmittente.IdPaese = par.Tramisttente_IdPaese;

                    // For a customer with ClientePrivato false, the header-level recipient code is
                    // mandatory, and when present the format becomes FPA12. Without a code, an
                    // error is recorded and neither format nor code is assigned.
                    if (!objIn.FatturaElettronicaHeader.ClientePrivato)
                    {
                        if (string.IsNullOrEmpty(objIn.FatturaElettronicaHeader.CodiceDestinatario))
                        {
                            strErr += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.FEI_CodiceDestinatarioEmpty);
                        }
                        else
                        {
                            FatturaElettronicaHeader.DatiTrasmissione.FormatoTrasmissione = FormatoTrasmissioneType.FPA12;
                            FatturaElettronicaHeader.DatiTrasmissione.CodiceDestinatario = objIn.FatturaElettronicaHeader.CodiceDestinatario;
                        }
                    }
                    else
                    {
                        // For a private customer, at least one of recipient code or PEC must be
                        // present. Example: code empty and PEC set passes the check; code and PEC
                        // both empty records FEI_CodiceDestinatarioOPecEmpty and assigns neither
                        // format nor code.
                        if (string.IsNullOrEmpty(objIn.FatturaElettronicaHeader.CodiceDestinatario) && string.IsNullOrEmpty(objIn.FatturaElettronicaHeader.PECClientePrivato))
                        { strErr += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.FEI_CodiceDestinatarioOPecEmpty); }
                        else
                        {
                            FatturaElettronicaHeader.DatiTrasmissione.FormatoTrasmissione = FormatoTrasmissioneType.FPR12;
                            // PEC wins when both are set: the recipient code becomes the fixed
                            // all-zero code and the PEC is written, so a code supplied together
                            // with a PEC does not reach the output. Only when the PEC is empty is
                            // the given code copied.
                            if (!string.IsNullOrEmpty(objIn.FatturaElettronicaHeader.PECClientePrivato))
                            {
                                FatturaElettronicaHeader.DatiTrasmissione.CodiceDestinatario = "0000000";
                                FatturaElettronicaHeader.DatiTrasmissione.PECDestinatario = objIn.FatturaElettronicaHeader.PECClientePrivato;
                            }
                            else
                                FatturaElettronicaHeader.DatiTrasmissione.CodiceDestinatario = objIn.FatturaElettronicaHeader.CodiceDestinatario;
                        }
                    }

                    // The contacts node is created only if at least one of phone or email is
                    // configured. The phone passes through SetToBasicLatin, while the email is
                    // copied unchanged.
                    if (!string.IsNullOrEmpty(par.Trasmittente_Telefono) || !string.IsNullOrEmpty(par.Trasmittente_Email))
                    {
                        FatturaElettronicaHeader.DatiTrasmissione.ContattiTrasmittente = new ContattiTrasmittenteType();
                        if (!string.IsNullOrEmpty(par.Trasmittente_Telefono))
                            FatturaElettronicaHeader.DatiTrasmissione.ContattiTrasmittente.Telefono = SetToBasicLatin(par.Trasmittente_Telefono);
                        if (!string.IsNullOrEmpty(par.Trasmittente_Email))
                            FatturaElettronicaHeader.DatiTrasmissione.ContattiTrasmittente.Email = par.Trasmittente_Email;
                    }
                }
                #endregion

                #region [ Creazione CedentePrestatoreType ]
                // CedentePrestatore, its DatiAnagrafici and its IdFiscaleIVA are created whichever
                // source fills them, so later steps can write into them without null checks.
                FatturaElettronicaHeader.CedentePrestatore = new CedentePrestatoreType();
                FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici = new DatiAnagraficiCedenteType();
                FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.IdFiscaleIVA = new IdFiscaleType();

                // Input seller data takes precedence. The configured identity, registry and
                // address values are read only when the input node is null.
                if (objIn.FatturaElettronicaHeader.CedentePrestatore != null)
                {
                    // DatiAnagrafici is dereferenced without a check, so it must be present
                    // whenever CedentePrestatore is; otherwise the exception ends the method
                    // through the catch. When a VAT id exists, the tax code is not copied at all;
                    // the tax code serves only as the alternative.
                    if (objIn.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.IdFiscaleIVA != null)
                    {
                        FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.IdFiscaleIVA.IdCodice = objIn.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.IdFiscaleIVA.IdCodice;
                        FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.IdFiscaleIVA.IdPaese = objIn.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.IdFiscaleIVA.IdPaese;
                    }
                    else
                        FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.CodiceFiscale = objIn.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.CodiceFiscale;

                    // The Anagrafica node is created only when the input has one; otherwise the
                    // seller is left without it in this branch.
                    if (objIn.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.Anagrafica != null)
                    {
                        FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.Anagrafica = new AnagraficaType();
                        string strDenominazione = "";
                        string strNome = "";
                        string strCognome = "";
                        string strTitolo = "";
                        string strCodEori = "";
                        // Names arrive as a choice list in which ItemsElementName says what each
                        // Items entry at the same index is. Items must be at least as long as
                        // ItemsElementName for the scan to stay in range.
                        if (objIn.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.Anagrafica.ItemsElementName != null)
                        {
                            // If a kind appears twice, the later entry overwrites the earlier one.
                            // Example: kinds [Nome, Cognome] with values [A, B] give strNome A and
                            // strCognome B, while strDenominazione stays empty. Kinds other than
                            // the three checked are ignored.
                            for (int idx = 0; idx < objIn.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.Anagrafica.ItemsElementName.Length; idx++)
                            {
                                if (objIn.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.Anagrafica.ItemsElementName[idx] == FattElettrScambio.ItemsChoiceType.Denominazione)
                                {
                                    strDenominazione = objIn.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.Anagrafica.Items[idx];
                                }
                                else if (objIn.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.Anagrafica.ItemsElementName[idx] == FattElettrScambio.ItemsChoiceType.Nome)
                                {
                                    strNome = objIn.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.Anagrafica.Items[idx];
                                }
                                else if (objIn.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.Anagrafica.ItemsElementName[idx] == FattElettrScambio.ItemsChoiceType.Cognome)
                                {
                                    strCognome = objIn.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.Anagrafica.Items[idx];
                                }
                            }
                        }
                        // Titolo and CodEORI are read from the Anagrafica directly, outside the
                        // choice list. They are handed, with the three names, to
                        // CreazioneAnagraficaType, which fills the new node through its ref
                        // argument.
                        strTitolo = objIn.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.Anagrafica.Titolo;
                        strCodEori = objIn.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.Anagrafica.CodEORI;

                        // A false result only appends an error, which quotes strDettaglio. The
                        // Anagrafica node stays attached to the seller either way.
                        if (!CreazioneAnagraficaType(strDenominazione, strNome, strCognome, strTitolo, strCodEori, ref FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.Anagrafica, ref strDettaglio))
                            strErr += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.FEI_DatiXMLTerzoIntermediarioEmpty, strDettaglio);
                    }

                    // The input regime is an enum of the exchange model. Its name, taken with
                    // ToString, is handed as text to ConvertStringToFormatoRegimeFiscaleType, so
                    // the conversion succeeds only when that name is a string the helper accepts.
                    RegimeFiscaleType RegimeFiscale = 0;
                    if (!ConvertStringToFormatoRegimeFiscaleType(objIn.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.RegimeFiscale.ToString(), ref RegimeFiscale))
                        strErr += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.FEI_RegimeFiscaleCedenteType, par.Cedente_RegimeFiscale);
                    else
                        FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.RegimeFiscale = RegimeFiscale;

                    // A Sede node is created in any case. Fields empty in the input are left
                    // unset, and a null input Sede leaves the node empty.
                    FatturaElettronicaHeader.CedentePrestatore.Sede = new IndirizzoType();
                    if (objIn.FatturaElettronicaHeader.CedentePrestatore.Sede != null)
                    {
                        if (!string.IsNullOrEmpty(objIn.FatturaElettronicaHeader.CedentePrestatore.Sede.Indirizzo)) FatturaElettronicaHeader.CedentePrestatore.Sede.Indirizzo = objIn.FatturaElettronicaHeader.CedentePrestatore.Sede.Indirizzo;
                        if (!string.IsNullOrEmpty(objIn.FatturaElettronicaHeader.CedentePrestatore.Sede.NumeroCivico)) FatturaElettronicaHeader.CedentePrestatore.Sede.NumeroCivico = objIn.FatturaElettronicaHeader.CedentePrestatore.Sede.NumeroCivico;
                        if (!string.IsNullOrEmpty(objIn.FatturaElettronicaHeader.CedentePrestatore.Sede.CAP)) FatturaElettronicaHeader.CedentePrestatore.Sede.CAP = objIn.FatturaElettronicaHeader.CedentePrestatore.Sede.CAP;
                        if (!string.IsNullOrEmpty(objIn.FatturaElettronicaHeader.CedentePrestatore.Sede.Comune)) FatturaElettronicaHeader.CedentePrestatore.Sede.Comune = objIn.FatturaElettronicaHeader.CedentePrestatore.Sede.Comune;
                        if (!string.IsNullOrEmpty(objIn.FatturaElettronicaHeader.CedentePrestatore.Sede.Provincia)) FatturaElettronicaHeader.CedentePrestatore.Sede.Provincia = objIn.FatturaElettronicaHeader.CedentePrestatore.Sede.Provincia;
                        if (!string.IsNullOrEmpty(objIn.FatturaElettronicaHeader.CedentePrestatore.Sede.Nazione)) FatturaElettronicaHeader.CedentePrestatore.Sede.Nazione = objIn.FatturaElettronicaHeader.CedentePrestatore.Sede.Nazione;
                    }

                }
                else
                {
                    // Configuration fallback. IdCodice, IdPaese, regime, street, postal code,
                    // municipality and nation are mandatory, and each absence adds its own error.
                    // Tax code, street number and province are optional and copied as they are.
                    if (string.IsNullOrEmpty(par.Cedente_IdCodice))
                        strErr += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.FEI_DatiXMLIdFiscaleCedenteEmpty);
                    else
                        FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.IdFiscaleIVA.IdCodice = par.Cedente_IdCodice;

                    if (string.IsNullOrEmpty(par.Cedente_IdPaese))
                        strErr += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.FEI_DatiXMLIdPaeseCedenteEmpty);
                    else
                        FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.IdFiscaleIVA.IdPaese = par.Cedente_IdPaese;

                    if (!string.IsNullOrEmpty(par.Cedente_CodiceFiscale))
                        FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.CodiceFiscale = par.Cedente_CodiceFiscale;

                    // The Anagrafica node is created before the call because the helper receives
                    // it by ref and fills its fields.
                    FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.Anagrafica = new AnagraficaType();

                    if (!CreazioneAnagraficaType(par.Cedente_Denominazione, par.Cedente_Nome, par.Cedente_Cognome, par.Cedente_Titolo, par.Cedente_CodEori, ref FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.Anagrafica, ref strDettaglio))
                        strErr += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.FEI_DatiCedentePrestatoreEmpty, strDettaglio);

                    // The professional register fields are copied without checks. Only the
                    // registration number is passed through SetToBasicLatin.
                    FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.AlboProfessionale = par.Cedente_AlboProfessionale;
                    FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.ProvinciaAlbo = par.Cedente_ProvinciaAlbo;
                    FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.NumeroIscrizioneAlbo = SetToBasicLatin(par.Cedente_NumeroIscrizioneAlbo);

                    // The registration date is emitted only when it is non-null and differs from
                    // the fixed date the code compares against. Raising
                    // DataIscrizioneAlboSpecified is what makes XmlSerializer write the value;
                    // without it the element is left out.
                    if (par.Cedente_DataIscrizioneAlbo != null)
                        if (par.Cedente_DataIscrizioneAlbo != new DateTime(1900, 1, 1))
                        {
                            FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.DataIscrizioneAlboSpecified = true;
                            FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.DataIscrizioneAlbo = (DateTime)par.Cedente_DataIscrizioneAlbo;
                        }

                    // An empty regime adds the "empty" error. A non-empty value the helper cannot
                    // parse adds the format error, quoting the given text, so the two messages
                    // tell a missing value from a malformed one.
                    if (string.IsNullOrEmpty(par.Cedente_RegimeFiscale))
                        strErr += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.FEI_DatiXMLIdRegimeFiscaleCedenteEmpty);
                    else
                    {
                        RegimeFiscaleType RegimeFiscale = 0;
                        if (!ConvertStringToFormatoRegimeFiscaleType(par.Cedente_RegimeFiscale, ref RegimeFiscale))
                            strErr += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.FEI_RegimeFiscaleCedenteType, par.Cedente_RegimeFiscale);
                        else
                            FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.RegimeFiscale = RegimeFiscale;
                    }

                    // Unlike the input path, which skips empty fields, this Sede is filled from
                    // configuration with mandatory checks on four of its six fields.
                    FatturaElettronicaHeader.CedentePrestatore.Sede = new IndirizzoType();

                    if (string.IsNullOrEmpty(par.Cedente_Indirizzo))
                        strErr += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.FEI_IndirizzoCedenteEmpty);
                    else
                        FatturaElettronicaHeader.CedentePrestatore.Sede.Indirizzo = par.Cedente_Indirizzo;

                    // Street number and province are optional and assigned as they are, empty
                    // values included.
                    FatturaElettronicaHeader.CedentePrestatore.Sede.NumeroCivico = par.Cedente_NumeroCivico;

                    if (string.IsNullOrEmpty(par.Cedente_Cap))
                        strErr += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.FEI_CapCedenteEmpty);
                    else
                        FatturaElettronicaHeader.CedentePrestatore.Sede.CAP = par.Cedente_Cap;

                    if (string.IsNullOrEmpty(par.Cedente_Comune))
                        strErr += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.FEI_ComuneCedenteEmpty);
                    else
                        FatturaElettronicaHeader.CedentePrestatore.Sede.Comune = par.Cedente_Comune;

                    FatturaElettronicaHeader.CedentePrestatore.Sede.Provincia = par.Cedente_Provincia;
                    if (string.IsNullOrEmpty(par.Cedente_Nazione))
                        strErr += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.FEI_NazioneCedenteEmpty);
                    else
                        FatturaElettronicaHeader.CedentePrestatore.Sede.Nazione = par.Cedente_Nazione;
                }

                // The establishment, REA and contacts blocks run after both seller branches and
                // read only configuration. They therefore come from ClsFE_Parametri even when the
                // input carried its own seller data. Each block is gated by its flag, read through
                // .Value.
                if (par.Cedente_Organiz_Presente.Value)
                {
                    // The permanent establishment address is copied without validation. Empty
                    // configuration values go into the address unchanged.
                    FatturaElettronicaHeader.CedentePrestatore.StabileOrganizzazione = new IndirizzoType();
                    FatturaElettronicaHeader.CedentePrestatore.StabileOrganizzazione.Indirizzo = par.Cedente_Organiz_Indirizzo;
                    FatturaElettronicaHeader.CedentePrestatore.StabileOrganizzazione.NumeroCivico = par.Cedente_Organiz_NumeroCivico;
                    FatturaElettronicaHeader.CedentePrestatore.StabileOrganizzazione.CAP = par.Cedente_Organiz_Cap;
                    FatturaElettronicaHeader.CedentePrestatore.StabileOrganizzazione.Comune = par.Cedente_Organiz_Comune;
                    FatturaElettronicaHeader.CedentePrestatore.StabileOrganizzazione.Provincia = par.Cedente_Organiz_Provincia;
                    FatturaElettronicaHeader.CedentePrestatore.StabileOrganizzazione.Nazione = par.Cedente_Organiz_Nazione;
                }
                if (par.Cedente_Rea_Presente.Value)
                {
                    // Office and number are copied without checks. Capital, sole shareholder and
                    // liquidation state follow, each with its own rule.
                    FatturaElettronicaHeader.CedentePrestatore.IscrizioneREA = new IscrizioneREAType();
                    FatturaElettronicaHeader.CedentePrestatore.IscrizioneREA.Ufficio = par.Cedente_Rea_Ufficio;
                    FatturaElettronicaHeader.CedentePrestatore.IscrizioneREA.NumeroREA = par.Cedente_Rea_Numero;

                    // CapitaleSocialeSpecified is raised only for a non-null capital, which is
                    // formatted with two decimals. A null capital leaves the element out of the
                    // XML.
                    if (par.Cedente_Rea_Capitale != null)
                    {
                        FatturaElettronicaHeader.CedentePrestatore.IscrizioneREA.CapitaleSocialeSpecified = true;
                        FatturaElettronicaHeader.CedentePrestatore.IscrizioneREA.CapitaleSociale = FormattazioneDecimaliPuntoSepMigliaia(par.Cedente_Rea_Capitale, 2);
                    }
                    // The sole-shareholder field is optional: an empty value skips it with no
                    // error. An unparseable value records the format error and leaves
                    // SocioUnicoSpecified false, so nothing is emitted for it.
                    if (!string.IsNullOrEmpty(par.Cedente_Rea_SocioUnico))
                    {
                        SocioUnicoType SocioUnico = 0;
                        if (!ConvertStringToFormatoSocioUnicoType(par.Cedente_Rea_SocioUnico, ref SocioUnico))
                            strErr += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.FEI_FormatoSocioUnicoType, par.Cedente_Rea_SocioUnico);
                        else
                        {
                            FatturaElettronicaHeader.CedentePrestatore.IscrizioneREA.SocioUnicoSpecified = true;
                            FatturaElettronicaHeader.CedentePrestatore.IscrizioneREA.SocioUnico = SocioUnico;
                        }
                    }

                    // Unlike SocioUnico, the liquidation state is required whenever the REA block
                    // is enabled.
                    if (string.IsNullOrEmpty(par.Cedente_Rea_StatoLiquidazione))
                        strErr += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.FEI_DatiXMLStatoLiquidazioneEmpty);
                    else
                    {
                        // LN is only the starting value of the ref argument. The output receives a
                        // value only after a successful conversion.
                        StatoLiquidazioneType StatoLiquidazione = StatoLiquidazioneType.LN;
                        if (!ConvertStringToStatoLiquidazioneUnicoType(par.Cedente_Rea_StatoLiquidazione, ref StatoLiquidazione))
                            strErr += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.FEI_FormatoStatoLiquidazioneType, par.Cedente_Rea_StatoLiquidazione);
                        else
                            FatturaElettronicaHeader.CedentePrestatore.IscrizioneREA.StatoLiquidazione = StatoLiquidazione;
                    }
                }
                // With the contacts flag set, the node appears only when at least one of phone,
                // fax or email is non-empty. All three are then assigned as they are, empty ones
                // included, with no SetToBasicLatin here.
                if (par.Cedente_Contatti_Presente.Value)
                {
                    if (!string.IsNullOrEmpty(par.Cedente_Contatti_Telefono) || !string.IsNullOrEmpty(par.Cedente_Contatti_Fax) || !string.IsNullOrEmpty(par.Cedente_Contatti_Email))
                    {
                        FatturaElettronicaHeader.CedentePrestatore.Contatti = new ContattiType();
                        FatturaElettronicaHeader.CedentePrestatore.Contatti.Telefono = par.Cedente_Contatti_Telefono;
                        FatturaElettronicaHeader.CedentePrestatore.Contatti.Fax = par.Cedente_Contatti_Fax;
                        FatturaElettronicaHeader.CedentePrestatore.Contatti.Email = par.Cedente_Contatti_Email;
                    }
                }

                // The input header's reference wins over the configured one, and both pass through
                // SetToBasicLatin. The target CedentePrestatore exists on every path, because it
                // was created before the seller branch.
                if (!string.IsNullOrEmpty(objIn.FatturaElettronicaHeader.RiferimentoAmministrazione))
                    FatturaElettronicaHeader.CedentePrestatore.RiferimentoAmministrazione = SetToBasicLatin(objIn.FatturaElettronicaHeader.RiferimentoAmministrazione);
                else
                    FatturaElettronicaHeader.CedentePrestatore.RiferimentoAmministrazione = SetToBasicLatin(par.Cedente_RifAmministrazione);

                #endregion

                #region [ RappresentanteFiscaleType ]
                // The fiscal representative is taken only from configuration; nothing in the input
                // header is read for it. Its VAT id and tax code are copied without checks, and
                // only the Anagrafica goes through CreazioneAnagraficaType.
                if (par.Rappresent_Presente.Value)
                {
                    FatturaElettronicaHeader.RappresentanteFiscale = new RappresentanteFiscaleType();
                    FatturaElettronicaHeader.RappresentanteFiscale.DatiAnagrafici = new DatiAnagraficiRappresentanteType();
                    FatturaElettronicaHeader.RappresentanteFiscale.DatiAnagrafici.IdFiscaleIVA = new IdFiscaleType();

                    FatturaElettronicaHeader.RappresentanteFiscale.DatiAnagrafici.IdFiscaleIVA.IdPaese = par.Rappresent_IdPaese;
                    FatturaElettronicaHeader.RappresentanteFiscale.DatiAnagrafici.IdFiscaleIVA.IdCodice = par.Rappresent_IdCodice;
                    FatturaElettronicaHeader.RappresentanteFiscale.DatiAnagrafici.CodiceFiscale = par.Rappresent_CodiceFiscale;

                    FatturaElettronicaHeader.RappresentanteFiscale.DatiAnagrafici.Anagrafica = new AnagraficaType();

                    if (!CreazioneAnagraficaType(par.Rappresent_Denominazione, par.Rappresent_Nome, par.Rappresent_Cognome, par.Rappresent_Titolo, par.Rappresent_CodEori, ref FatturaElettronicaHeader.RappresentanteFiscale.DatiAnagrafici.Anagrafica, ref strDettaglio))
                        strErr += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.FEI_DatiCedentePrestatoreEmpty, strDettaglio);
                }
                #endregion

                #region [ CessionarioCommittenteType ]
                // The buyer section has no configuration fallback: every value is read from the
                // input. CessionarioCommittente, its DatiAnagrafici, Anagrafica and Sede are
                // dereferenced without checks, so they must be present or the catch ends the
                // method.
                FatturaElettronicaHeader.CessionarioCommittente = new CessionarioCommittenteType();
                FattElettrScambio.CessionarioCommittenteType CessionarioCommittente = objIn.FatturaElettronicaHeader.CessionarioCommittente;
                FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici = new DatiAnagraficiCessionarioType();

                // The test is for null, not for empty: an empty tax-code string with no VAT id
                // passes here.
                if (CessionarioCommittente.DatiAnagrafici.IdFiscaleIVA == null && CessionarioCommittente.DatiAnagrafici.CodiceFiscale == null)
                {
                    strErr += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.FE_IdFiscaleECodiceFiscaleEmpty);
                }

                // With a VAT id present, a missing country records an error, while the code is
                // copied regardless, even if empty.
                if (CessionarioCommittente.DatiAnagrafici.IdFiscaleIVA != null)
                {
                    FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.IdFiscaleIVA = new IdFiscaleType();
                    if (string.IsNullOrEmpty(CessionarioCommittente.DatiAnagrafici.IdFiscaleIVA.IdPaese))
                        strErr += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.FE_NessunoStatoPresente);
                    else
                        FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.IdFiscaleIVA.IdPaese = CessionarioCommittente.DatiAnagrafici.IdFiscaleIVA.IdPaese;

                    FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.IdFiscaleIVA.IdCodice = CessionarioCommittente.DatiAnagrafici.IdFiscaleIVA.IdCodice;
                }


                // The tax code is copied even when a VAT id is also present, unlike the seller
                // path, which uses one or the other.
                FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.CodiceFiscale = CessionarioCommittente.DatiAnagrafici.CodiceFiscale;
                FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.Anagrafica = new AnagraficaType();
                // The name choice list is copied position by position, and each kind is cast
                // between the two models' enums. The cast carries the numeric value across, so
                // kinds line up only if both enums give the same numbers to the same members. The
                // loop runs to Items.Length and indexes ItemsElementName with the same i, so the
                // two arrays must have equal length.
                FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.Anagrafica.ItemsElementName = new FattElettr_1_2.ItemsChoiceType3[CessionarioCommittente.DatiAnagrafici.Anagrafica.ItemsElementName.Length];
                FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.Anagrafica.Items = new string[CessionarioCommittente.DatiAnagrafici.Anagrafica.Items.Length];
                for (int i = 0; i < CessionarioCommittente.DatiAnagrafici.Anagrafica.Items.Length; i++)
                {
                    FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.Anagrafica.ItemsElementName[i] = (FattElettr_1_2.ItemsChoiceType3)CessionarioCommittente.DatiAnagrafici.Anagrafica.ItemsElementName[i];
                    FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.Anagrafica.Items[i] = CessionarioCommittente.DatiAnagrafici.Anagrafica.Items[i];
                }
                // Titolo is trimmed and passed through SetToBasicLatin only when non-empty;
                // otherwise the output title stays unset.
                if (!string.IsNullOrEmpty(CessionarioCommittente.DatiAnagrafici.Anagrafica.Titolo))
                {
                    FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.Anagrafica.Titolo = SetToBasicLatin(CessionarioCommittente.DatiAnagrafici.Anagrafica.Titolo.Trim());
                }
                // CodEORI is copied as is, without the trimming applied to the title.
                FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.Anagrafica.CodEORI = CessionarioCommittente.DatiAnagrafici.Anagrafica.CodEORI;

                // The buyer's registered office is copied field by field with no checks or
                // filtering, unlike the input seller Sede, which skips empty fields.
                FatturaElettronicaHeader.CessionarioCommittente.Sede = new IndirizzoType();
                FatturaElettronicaHeader.CessionarioCommittente.Sede.Indirizzo = CessionarioCommittente.Sede.Indirizzo;
                FatturaElettronicaHeader.CessionarioCommittente.Sede.NumeroCivico = CessionarioCommittente.Sede.NumeroCivico;
                FatturaElettronicaHeader.CessionarioCommittente.Sede.CAP = CessionarioCommittente.Sede.CAP;
                FatturaElettronicaHeader.CessionarioCommittente.Sede.Comune = CessionarioCommittente.Sede.Comune;
                FatturaElettronicaHeader.CessionarioCommittente.Sede.Provincia = CessionarioCommittente.Sede.Provincia;
                FatturaElettronicaHeader.CessionarioCommittente.Sede.Nazione = CessionarioCommittente.Sede.Nazione;
                // The buyer's permanent establishment is optional and copied only when present in
                // the input.
                if (CessionarioCommittente.StabileOrganizzazione != null)
                {
                    FatturaElettronicaHeader.CessionarioCommittente.StabileOrganizzazione = new IndirizzoType();
                    FatturaElettronicaHeader.CessionarioCommittente.StabileOrganizzazione.Indirizzo = CessionarioCommittente.StabileOrganizzazione.Indirizzo;
                    FatturaElettronicaHeader.CessionarioCommittente.StabileOrganizzazione.NumeroCivico = CessionarioCommittente.StabileOrganizzazione.NumeroCivico;
                    FatturaElettronicaHeader.CessionarioCommittente.StabileOrganizzazione.CAP = CessionarioCommittente.StabileOrganizzazione.CAP;
                    FatturaElettronicaHeader.CessionarioCommittente.StabileOrganizzazione.Comune = CessionarioCommittente.StabileOrganizzazione.Comune;
                    FatturaElettronicaHeader.CessionarioCommittente.StabileOrganizzazione.Provincia = CessionarioCommittente.StabileOrganizzazione.Provincia;
                    FatturaElettronicaHeader.CessionarioCommittente.StabileOrganizzazione.Nazione = CessionarioCommittente.StabileOrganizzazione.Nazione;
                }
                // The buyer's fiscal representative is optional. Within it, the VAT id is copied
                // only when present, while the name choice arrays must be non-null.
                if (CessionarioCommittente.RappresentanteFiscale != null)
                {
                    FatturaElettronicaHeader.CessionarioCommittente.RappresentanteFiscale = new RappresentanteFiscaleCessionarioType();
                    if (CessionarioCommittente.RappresentanteFiscale.IdFiscaleIVA != null)
                    {
                        FatturaElettronicaHeader.CessionarioCommittente.RappresentanteFiscale.IdFiscaleIVA = new IdFiscaleType();
                        FatturaElettronicaHeader.CessionarioCommittente.RappresentanteFiscale.IdFiscaleIVA.IdPaese = CessionarioCommittente.RappresentanteFiscale.IdFiscaleIVA.IdPaese;
                        FatturaElettronicaHeader.CessionarioCommittente.RappresentanteFiscale.IdFiscaleIVA.IdCodice = CessionarioCommittente.RappresentanteFiscale.IdFiscaleIVA.IdCodice;
                    }
                    // As with the buyer names, the choice arrays are copied with an enum cast on
                    // each element. The loop bound is Items.Length, so both arrays must be of
                    // equal length.
                    FatturaElettronicaHeader.CessionarioCommittente.RappresentanteFiscale.ItemsElementName = new FattElettr_1_2.ItemsChoiceType4[CessionarioCommittente.RappresentanteFiscale.ItemsElementName.Length];
                    FatturaElettronicaHeader.CessionarioCommittente.RappresentanteFiscale.Items = new string[CessionarioCommittente.RappresentanteFiscale.Items.Length];

                    for (int i = 0; i < CessionarioCommittente.RappresentanteFiscale.Items.Length; i++)
                    {
                        FatturaElettronicaHeader.CessionarioCommittente.RappresentanteFiscale.ItemsElementName[i] = (FattElettr_1_2.ItemsChoiceType4)CessionarioCommittente.RappresentanteFiscale.ItemsElementName[i];
                        FatturaElettronicaHeader.CessionarioCommittente.RappresentanteFiscale.Items[i] = CessionarioCommittente.RappresentanteFiscale.Items[i];
                    }

                }
                #endregion

                #region [ TerzoIntermediarioOSoggettoEmittenteType ]
                // For the third party or issuer, the input node wins. Terzo_Presente is read only
                // when the input has no such node.
                if (objIn.FatturaElettronicaHeader.TerzoIntermediarioOSoggettoEmittente != null)
                {
                    FatturaElettronicaHeader.TerzoIntermediarioOSoggettoEmittente = new TerzoIntermediarioSoggettoEmittenteType();
                    FatturaElettronicaHeader.TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici = new DatiAnagraficiTerzoIntermediarioType();

                    // The VAT id takes precedence. The tax code is copied only when there is no
                    // VAT id and the code is non-empty; with neither, the node carries no
                    // identifier.
                    if (objIn.FatturaElettronicaHeader.TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.IdFiscaleIVA != null)
                    {
                        FatturaElettronicaHeader.TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.IdFiscaleIVA = new IdFiscaleType();
                        FatturaElettronicaHeader.TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.IdFiscaleIVA.IdPaese = objIn.FatturaElettronicaHeader.TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.IdFiscaleIVA.IdPaese;
                        FatturaElettronicaHeader.TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.IdFiscaleIVA.IdCodice = objIn.FatturaElettronicaHeader.TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.IdFiscaleIVA.IdCodice;
                    }
                    else if (!string.IsNullOrEmpty(objIn.FatturaElettronicaHeader.TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.CodiceFiscale))
                    {
                        FatturaElettronicaHeader.TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.CodiceFiscale = objIn.FatturaElettronicaHeader.TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.CodiceFiscale;
                    }

                    // Same name extraction as for the seller: Denominazione, Nome and Cognome are
                    // picked from the choice list, later duplicates overwrite earlier ones, and
                    // the result goes to CreazioneAnagraficaType.
                    if (objIn.FatturaElettronicaHeader.TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.Anagrafica != null)
                    {
                        FatturaElettronicaHeader.TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.Anagrafica = new AnagraficaType();
                        string strDenominazione = "";
                        string strNome = "";
                        string strCognome = "";
                        string strTitolo = "";
                        string strCodEori = "";
                        if (objIn.FatturaElettronicaHeader.TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.Anagrafica.ItemsElementName != null)
                        {
                            for (int idx = 0; idx < objIn.FatturaElettronicaHeader.TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.Anagrafica.ItemsElementName.Length; idx++)
                            {
                                if (objIn.FatturaElettronicaHeader.TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.Anagrafica.ItemsElementName[idx] == FattElettrScambio.ItemsChoiceType.Denominazione)
                                {
                                    strDenominazione = objIn.FatturaElettronicaHeader.TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.Anagrafica.Items[idx];
                                }
                                else if (objIn.FatturaElettronicaHeader.TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.Anagrafica.ItemsElementName[idx] == FattElettrScambio.ItemsChoiceType.Nome)
                                {
                                    strNome = objIn.FatturaElettronicaHeader.TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.Anagrafica.Items[idx];
                                }
                                else if (objIn.FatturaElettronicaHeader.TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.Anagrafica.ItemsElementName[idx] == FattElettrScambio.ItemsChoiceType.Cognome)
                                {
                                    strCognome = objIn.FatturaElettronicaHeader.TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.Anagrafica.Items[idx];
                                }
                            }
                        }
                        strTitolo = objIn.FatturaElettronicaHeader.TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.Anagrafica.Titolo;
                        strCodEori = objIn.FatturaElettronicaHeader.TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.Anagrafica.CodEORI;

                        if (!CreazioneAnagraficaType(strDenominazione, strNome, strCognome, strTitolo, strCodEori, ref FatturaElettronicaHeader.TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.Anagrafica, ref strDettaglio))
                            strErr += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.FEI_DatiXMLTerzoIntermediarioEmpty, strDettaglio);

                    }
                    // SoggettoEmittente is copied only when the input flags it as specified, and
                    // only CC and TZ have a mapping. Another input value sets the flag without
                    // assigning a mapped value.
                    if (objIn.FatturaElettronicaHeader.SoggettoEmittenteSpecified)
                    {
                        FatturaElettronicaHeader.SoggettoEmittenteSpecified = true;
                        if (objIn.FatturaElettronicaHeader.SoggettoEmittente == FattElettrScambio.SoggettoEmittenteType.CC)
                        {
                            FatturaElettronicaHeader.SoggettoEmittente = SoggettoEmittenteType.CC;
                        }
                        else if (objIn.FatturaElettronicaHeader.SoggettoEmittente == FattElettrScambio.SoggettoEmittenteType.TZ)
                        {
                            FatturaElettronicaHeader.SoggettoEmittente = SoggettoEmittenteType.TZ;
                        }
                    }
                    else
                    {
                        FatturaElettronicaHeader.SoggettoEmittenteSpecified = false;
                    }
                }
                else if (par.Terzo_Presente.Value)
                {
                    // Configuration path: the VAT id node is created only if country or code is
                    // set, and then both are required. Example: country set and code empty creates
                    // the node, copies the country and records FEI_DatiXMLIdCodiceTerzoEmpty.
                    FatturaElettronicaHeader.TerzoIntermediarioOSoggettoEmittente = new TerzoIntermediarioSoggettoEmittenteType();
                    FatturaElettronicaHeader.TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici = new DatiAnagraficiTerzoIntermediarioType();

                    if (!string.IsNullOrEmpty(par.Terzo_IdPaese) || !string.IsNullOrEmpty(par.Terzo_IdCodice))
                    {
                        FatturaElettronicaHeader.TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.IdFiscaleIVA = new IdFiscaleType();
                        if (string.IsNullOrEmpty(par.Terzo_IdPaese))
                            strErr += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.FEI_DatiXMLIdPaeseTerzoEmpty);
                        else
                            FatturaElettronicaHeader.TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.IdFiscaleIVA.IdPaese = par.Terzo_IdPaese;

                        if (string.IsNullOrEmpty(par.Terzo_IdCodice))
                            strErr += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.FEI_DatiXMLIdCodiceTerzoEmpty);
                        else
                            FatturaElettronicaHeader.TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.IdFiscaleIVA.IdCodice = par.Terzo_IdCodice;
                    }
                    // The tax code is assigned as is, even when empty, and independently of the
                    // VAT id.
                    FatturaElettronicaHeader.TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.CodiceFiscale = par.Terzo_CodiceFiscale;
                    FatturaElettronicaHeader.TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.Anagrafica = new AnagraficaType();

                    if (!CreazioneAnagraficaType(par.Terzo_Denominazione, par.Terzo_Nome, par.Terzo_Cognome, par.Terzo_Titolo, par.Terzo_CodEori, ref FatturaElettronicaHeader.TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.Anagrafica, ref strDettaglio))
                        strErr += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.FEI_DatiXMLTerzoIntermediarioEmpty, strDettaglio);

                    // A configured third party always marks the issuer as TZ; this path has no
                    // setting that yields CC.
                    FatturaElettronicaHeader.SoggettoEmittenteSpecified = true;
                    FatturaElettronicaHeader.SoggettoEmittente = SoggettoEmittenteType.TZ;
                }
                #endregion

                // The header is attached only now, once all its sections have been built.
                objOut.FatturaElettronicaHeader = FatturaElettronicaHeader;


                // The body mapping reads only the first element of the input body array, which
                // must exist. Further bodies are not converted, and the output gets exactly one
                // body.
                FatturaElettronicaBodyType FatturaElettronicaBody = new FatturaElettronicaBodyType();

                FatturaElettronicaBody.DatiGenerali = new DatiGeneraliType();
                FattElettrScambio.DatiGeneraliType DatiGenerali = objIn.FatturaElettronicaBody[0].DatiGenerali;

                FatturaElettronicaBody.DatiGenerali.DatiGeneraliDocumento = new DatiGeneraliDocumentoType();
                TipoDocumentoType tipoDocumento = 0;
                // TipoDocumento converts the input value into the output enum. On failure the
                // local's starting value is not written, and the error carries strDettaglio.
                if (!TipoDocumento(DatiGenerali.DatiGeneraliDocumento.TipoDocumento, ref tipoDocumento, ref strDettaglio))
                    strErr += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.FEI_TipoDocumentoEmpty, strDettaglio);
                else
                    FatturaElettronicaBody.DatiGenerali.DatiGeneraliDocumento.TipoDocumento = tipoDocumento;

                // Currency, date and number are copied without validation.
                FatturaElettronicaBody.DatiGenerali.DatiGeneraliDocumento.Divisa = DatiGenerali.DatiGeneraliDocumento.Divisa;
                FatturaElettronicaBody.DatiGenerali.DatiGeneraliDocumento.Data = DatiGenerali.DatiGeneraliDocumento.Data;
                FatturaElettronicaBody.DatiGenerali.DatiGeneraliDocumento.Numero = DatiGenerali.DatiGeneraliDocumento.Numero;

                // Withholding data is a single optional node. Type and payment reason go through
                // their converters, and each failure adds its own error without skipping the
                // amount and rate.
                if (DatiGenerali.DatiGeneraliDocumento.DatiRitenuta != null)
                {
                    FatturaElettronicaBody.DatiGenerali.DatiGeneraliDocumento.DatiRitenuta = new DatiRitenutaType();

                    FattElettr_1_2.TipoRitenutaType tipoRitenuta = 0;
                    if (!TipoRitenuta(DatiGenerali.DatiGeneraliDocumento.DatiRitenuta.TipoRitenuta, ref tipoRitenuta, ref strDettaglio))
                        strErr += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.FEI_TipoRitenutaEmpty, strDettaglio);
                    else
                        FatturaElettronicaBody.DatiGenerali.DatiGeneraliDocumento.DatiRitenuta.TipoRitenuta = tipoRitenuta;

                    // The second argument of FormattazioneDecimaliPuntoSepMigliaia is the decimal
                    // count. Throughout this method it is 2 for amounts, rates, percentages and
                    // weights. It is 8 for line quantity, unit and total price, line
                    // RiferimentoNumero and summary rounding.
                    FatturaElettronicaBody.DatiGenerali.DatiGeneraliDocumento.DatiRitenuta.ImportoRitenuta = FormattazioneDecimaliPuntoSepMigliaia(DatiGenerali.DatiGeneraliDocumento.DatiRitenuta.ImportoRitenuta, 2);
                    FatturaElettronicaBody.DatiGenerali.DatiGeneraliDocumento.DatiRitenuta.AliquotaRitenuta = FormattazioneDecimaliPuntoSepMigliaia(DatiGenerali.DatiGeneraliDocumento.DatiRitenuta.AliquotaRitenuta, 2);

                    FattElettr_1_2.CausalePagamentoType causalePagamento = 0;
                    if (!CausalePagamento(DatiGenerali.DatiGeneraliDocumento.DatiRitenuta.CausalePagamento, ref causalePagamento, ref strDettaglio))
                        strErr += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.FEI_CausalePagamentoEmpty, strDettaglio);
                    else
                        FatturaElettronicaBody.DatiGenerali.DatiGeneraliDocumento.DatiRitenuta.CausalePagamento = causalePagamento;
                }
                // The stamp block is emitted only for a non-zero ImportoBollo, and BolloVirtuale
                // is then always SI. A zero amount omits the whole node even though the input had
                // one.
                if (DatiGenerali.DatiGeneraliDocumento.DatiBollo != null)
                {
                    if (DatiGenerali.DatiGeneraliDocumento.DatiBollo.ImportoBollo != 0)
                    {
                        FatturaElettronicaBody.DatiGenerali.DatiGeneraliDocumento.DatiBollo = new DatiBolloType();
                        FatturaElettronicaBody.DatiGenerali.DatiGeneraliDocumento.DatiBollo.BolloVirtuale = BolloVirtualeType.SI;
                        FatturaElettronicaBody.DatiGenerali.DatiGeneraliDocumento.DatiBollo.ImportoBollo = FormattazioneDecimaliPuntoSepMigliaia(DatiGenerali.DatiGeneraliDocumento.DatiBollo.ImportoBollo, 2);
                    }
                }

                // Welfare-fund entries map one to one in input order. Type, fund rate,
                // contribution and VAT rate are always written; taxable amount and withholding
                // only when the input flags them as specified.
                if (DatiGenerali.DatiGeneraliDocumento.DatiCassaPrevidenziale != null)
                {
                    FatturaElettronicaBody.DatiGenerali.DatiGeneraliDocumento.DatiCassaPrevidenziale = new DatiCassaPrevidenzialeType[DatiGenerali.DatiGeneraliDocumento.DatiCassaPrevidenziale.Length];
                    for (int i = 0; i < DatiGenerali.DatiGeneraliDocumento.DatiCassaPrevidenziale.Length; i++)
                    {
                        FatturaElettronicaBody.DatiGenerali.DatiGeneraliDocumento.DatiCassaPrevidenziale[i] = new DatiCassaPrevidenzialeType();
                        FattElettr_1_2.TipoCassaType TipoCassa = 0;
                        if (!TipoCassaPrevidenziale(DatiGenerali.DatiGeneraliDocumento.DatiCassaPrevidenziale[i].TipoCassa, ref TipoCassa, ref strDettaglio))
                            strErr += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.FEI_TipoCassaEmpty, strDettaglio);
                        else
                            FatturaElettronicaBody.DatiGenerali.DatiGeneraliDocumento.DatiCassaPrevidenziale[i].TipoCassa = TipoCassa;

                        FatturaElettronicaBody.DatiGenerali.DatiGeneraliDocumento.DatiCassaPrevidenziale[i].AlCassa = FormattazioneDecimaliPuntoSepMigliaia(DatiGenerali.DatiGeneraliDocumento.DatiCassaPrevidenziale[i].AlCassa, 2);
                        FatturaElettronicaBody.DatiGenerali.DatiGeneraliDocumento.DatiCassaPrevidenziale[i].ImportoContributoCassa = FormattazioneDecimaliPuntoSepMigliaia(DatiGenerali.DatiGeneraliDocumento.DatiCassaPrevidenziale[i].ImportoContributoCassa, 2);

                        if (DatiGenerali.DatiGeneraliDocumento.DatiCassaPrevidenziale[i].ImponibileCassaSpecified)
                        {
                            FatturaElettronicaBody.DatiGenerali.DatiGeneraliDocumento.DatiCassaPrevidenziale[i].ImponibileCassaSpecified = true;
                            FatturaElettronicaBody.DatiGenerali.DatiGeneraliDocumento.DatiCassaPrevidenziale[i].ImponibileCassa = FormattazioneDecimaliPuntoSepMigliaia(DatiGenerali.DatiGeneraliDocumento.DatiCassaPrevidenziale[i].ImponibileCassa, 2);
                        }

                        FatturaElettronicaBody.DatiGenerali.DatiGeneraliDocumento.DatiCassaPrevidenziale[i].AliquotaIVA = FormattazioneDecimaliPuntoSepMigliaia(DatiGenerali.DatiGeneraliDocumento.DatiCassaPrevidenziale[i].AliquotaIVA, 2);

                        if (DatiGenerali.DatiGeneraliDocumento.DatiCassaPrevidenziale[i].RitenutaSpecified)
                        {
                            FatturaElettronicaBody.DatiGenerali.DatiGeneraliDocumento.DatiCassaPrevidenziale[i].RitenutaSpecified = true;
                            FatturaElettronicaBody.DatiGenerali.DatiGeneraliDocumento.DatiCassaPrevidenziale[i].Ritenuta = DatiGenerali.DatiGeneraliDocumento.DatiCassaPrevidenziale[i].Ritenuta;
                        }

                        // NaturaSpecified is raised before the conversion. When Natura fails, the
                        // appended error makes the method return false anyway.
                        if (DatiGenerali.DatiGeneraliDocumento.DatiCassaPrevidenziale[i].Natura != null)
                        {
                            FatturaElettronicaBody.DatiGenerali.DatiGeneraliDocumento.DatiCassaPrevidenziale[i].NaturaSpecified = true;
                            FattElettr_1_2.NaturaType natura = 0;
                            if (!Natura(DatiGenerali.DatiGeneraliDocumento.DatiCassaPrevidenziale[i].Natura, ref natura, ref strDettaglio))
                                strErr += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.FEI_NaturaIVAEmpty, strDettaglio);
                            else
                                FatturaElettronicaBody.DatiGenerali.DatiGeneraliDocumento.DatiCassaPrevidenziale[i].Natura = natura;
                        }

                        // The administration reference passes through SetToBasicLatin for every
                        // entry, without the empty check used for titles.
                        FatturaElettronicaBody.DatiGenerali.DatiGeneraliDocumento.DatiCassaPrevidenziale[i].RiferimentoAmministrazione = SetToBasicLatin(DatiGenerali.DatiGeneraliDocumento.DatiCassaPrevidenziale[i].RiferimentoAmministrazione);
                    }
                }

                // Document-level discounts or surcharges: Tipo is copied as is. Percentage and
                // amount are each optional and formatted with 2 decimals only when flagged.
                if (DatiGenerali.DatiGeneraliDocumento.ScontoMaggiorazione != null)
                {
                    FatturaElettronicaBody.DatiGenerali.DatiGeneraliDocumento.ScontoMaggiorazione = new ScontoMaggiorazioneType[DatiGenerali.DatiGeneraliDocumento.ScontoMaggiorazione.Length];
                    for (int i = 0; i < DatiGenerali.DatiGeneraliDocumento.ScontoMaggiorazione.Length; i++)
                    {
                        FatturaElettronicaBody.DatiGenerali.DatiGeneraliDocumento.ScontoMaggiorazione[i] = new ScontoMaggiorazioneType();
                        FatturaElettronicaBody.DatiGenerali.DatiGeneraliDocumento.ScontoMaggiorazione[i].Tipo = DatiGenerali.DatiGeneraliDocumento.ScontoMaggiorazione[i].Tipo ;

                        if (DatiGenerali.DatiGeneraliDocumento.ScontoMaggiorazione[i].PercentualeSpecified)
                        {
                            FatturaElettronicaBody.DatiGenerali.DatiGeneraliDocumento.ScontoMaggiorazione[i].PercentualeSpecified = true;
                            FatturaElettronicaBody.DatiGenerali.DatiGeneraliDocumento.ScontoMaggiorazione[i].Percentuale = FormattazioneDecimaliPuntoSepMigliaia(DatiGenerali.DatiGeneraliDocumento.ScontoMaggiorazione[i].Percentuale, 2);
                        }
                        if (DatiGenerali.DatiGeneraliDocumento.ScontoMaggiorazione[i].ImportoSpecified)
                        {
                            FatturaElettronicaBody.DatiGenerali.DatiGeneraliDocumento.ScontoMaggiorazione[i].ImportoSpecified = true;
                            FatturaElettronicaBody.DatiGenerali.DatiGeneraliDocumento.ScontoMaggiorazione[i].Importo = FormattazioneDecimaliPuntoSepMigliaia(DatiGenerali.DatiGeneraliDocumento.ScontoMaggiorazione[i].Importo, 2);
                        }
                    }
                }

                // Total and rounding follow the Specified pattern: the value is formatted and the
                // flag raised only when the input flag is set. Otherwise the element is left out
                // of the XML.
                if (DatiGenerali.DatiGeneraliDocumento.ImportoTotaleDocumentoSpecified)
                {
                    FatturaElettronicaBody.DatiGenerali.DatiGeneraliDocumento.ImportoTotaleDocumentoSpecified = true;
                    FatturaElettronicaBody.DatiGenerali.DatiGeneraliDocumento.ImportoTotaleDocumento = FormattazioneDecimaliPuntoSepMigliaia(DatiGenerali.DatiGeneraliDocumento.ImportoTotaleDocumento, 2);
                }
                if (DatiGenerali.DatiGeneraliDocumento.ArrotondamentoSpecified)
                {
                    FatturaElettronicaBody.DatiGenerali.DatiGeneraliDocumento.ArrotondamentoSpecified = true;
                    FatturaElettronicaBody.DatiGenerali.DatiGeneraliDocumento.Arrotondamento = FormattazioneDecimaliPuntoSepMigliaia(DatiGenerali.DatiGeneraliDocumento.Arrotondamento, 2);
                }
                // The reason text is copied unchanged, without SetToBasicLatin.
                FatturaElettronicaBody.DatiGenerali.DatiGeneraliDocumento.Causale = DatiGenerali.DatiGeneraliDocumento.Causale;

                // The Art73 value is carried only together with its Specified flag.
                if (DatiGenerali.DatiGeneraliDocumento.Art73Specified)
                {
                    FatturaElettronicaBody.DatiGenerali.DatiGeneraliDocumento.Art73Specified = true;
                    FatturaElettronicaBody.DatiGenerali.DatiGeneraliDocumento.Art73 = DatiGenerali.DatiGeneraliDocumento.Art73;
                }

                // The five correlated-document lists (order, contract, agreement, receipt, linked
                // invoices) each go through CreazioneDocumentiCorrelati, which builds the output
                // array through its ref argument. The array is assigned even when the helper
                // returns false, so a partial result stays in the tree while the error is
                // recorded.
                if (DatiGenerali.DatiOrdineAcquisto != null)
                {
                    DatiDocumentiCorrelatiType[] DatiOrdineAcquistoType = null;
                    if (!CreazioneDocumentiCorrelati(DatiGenerali.DatiOrdineAcquisto, ref DatiOrdineAcquistoType, ref strDettaglio))
                        strErr += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.FEI_DatiOrdineAcquistoEmpty, strDettaglio);
                    FatturaElettronicaBody.DatiGenerali.DatiOrdineAcquisto = DatiOrdineAcquistoType;
                }
                // Same pattern as the order list, with its own error kind.
                if (DatiGenerali.DatiContratto != null)
                {
                    DatiDocumentiCorrelatiType[] DatiContrattoType = null;
                    if (!CreazioneDocumentiCorrelati(DatiGenerali.DatiContratto, ref DatiContrattoType, ref strDettaglio))
                        strErr += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.FEI_DatiContrattoEmpty, strDettaglio);
                    FatturaElettronicaBody.DatiGenerali.DatiContratto = DatiContrattoType;
                }
                if (DatiGenerali.DatiConvenzione != null)
                {
                    DatiDocumentiCorrelatiType[] DatiConvenzioneType = null;
                    if (!CreazioneDocumentiCorrelati(DatiGenerali.DatiConvenzione, ref DatiConvenzioneType, ref strDettaglio))
                        strErr += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.FEI_DatiConvenzioneEmpty, strDettaglio);
                    FatturaElettronicaBody.DatiGenerali.DatiConvenzione = DatiConvenzioneType;
                }
                if (DatiGenerali.DatiRicezione != null)
                {
                    DatiDocumentiCorrelatiType[] DatiRicezioneType = null;
                    if (!CreazioneDocumentiCorrelati(DatiGenerali.DatiRicezione, ref DatiRicezioneType, ref strDettaglio))
                        strErr += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.FEI_DatiRicezioneEmpty, strDettaglio);
                    FatturaElettronicaBody.DatiGenerali.DatiRicezione = DatiRicezioneType;
                }
                if (DatiGenerali.DatiFattureCollegate != null)
                {
                    DatiDocumentiCorrelatiType[] DatiFattureCollegateType = null;
                    if (!CreazioneDocumentiCorrelati(DatiGenerali.DatiFattureCollegate, ref DatiFattureCollegateType, ref strDettaglio))
                        strErr += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.FEI_DatiFattureCollegateEmpty, strDettaglio);
                    FatturaElettronicaBody.DatiGenerali.DatiFattureCollegate = DatiFattureCollegateType;
                }
                // Only RiferimentoFase is carried for each progress entry.
                if (DatiGenerali.DatiSAL != null)
                {
                    FatturaElettronicaBody.DatiGenerali.DatiSAL = new DatiSALType[DatiGenerali.DatiSAL.Length];
                    for (int i = 0; i < DatiGenerali.DatiSAL.Length; i++)
                    {
                        FatturaElettronicaBody.DatiGenerali.DatiSAL[i] = new DatiSALType();
                        FatturaElettronicaBody.DatiGenerali.DatiSAL[i].RiferimentoFase = DatiGenerali.DatiSAL[i].RiferimentoFase;
                    }
                }
                // Each transport document keeps its number and date. Its line references are
                // copied element by element into a new array rather than sharing the input array.
                if (DatiGenerali.DatiDDT != null)
                {
                    FatturaElettronicaBody.DatiGenerali.DatiDDT = new DatiDDTType[DatiGenerali.DatiDDT.Length];
                    for (int i = 0; i < DatiGenerali.DatiDDT.Length; i++)
                    {
                        FatturaElettronicaBody.DatiGenerali.DatiDDT[i] = new DatiDDTType();
                        FatturaElettronicaBody.DatiGenerali.DatiDDT[i].NumeroDDT = DatiGenerali.DatiDDT[i].NumeroDDT;
                        FatturaElettronicaBody.DatiGenerali.DatiDDT[i].DataDDT = DatiGenerali.DatiDDT[i].DataDDT;

                        if (DatiGenerali.DatiDDT[i].RiferimentoNumeroLinea != null)
                        {
                            FatturaElettronicaBody.DatiGenerali.DatiDDT[i].RiferimentoNumeroLinea = new string[DatiGenerali.DatiDDT[i].RiferimentoNumeroLinea.Length];
                            for (int x = 0; x < DatiGenerali.DatiDDT[i].RiferimentoNumeroLinea.Length; x++)
                            {
                                FatturaElettronicaBody.DatiGenerali.DatiDDT[i].RiferimentoNumeroLinea[x] = DatiGenerali.DatiDDT[i].RiferimentoNumeroLinea[x];
                            }
                        }
                    }
                }
                // Transport data is optional and copied mostly as given.
                if (DatiGenerali.DatiTrasporto != null)
                {
                    FatturaElettronicaBody.DatiGenerali.DatiTrasporto = new DatiTrasportoType();

                    // The carrier branch creates an IdFiscaleIVA in any case and reads the input
                    // one, the Anagrafica and its choice arrays without checks, so all of these
                    // must be present whenever a carrier is given.
                    if (DatiGenerali.DatiTrasporto.DatiAnagraficiVettore != null)
                    {
                        FatturaElettronicaBody.DatiGenerali.DatiTrasporto.DatiAnagraficiVettore = new DatiAnagraficiVettoreType();
                        FatturaElettronicaBody.DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.IdFiscaleIVA = new IdFiscaleType();
                        FatturaElettronicaBody.DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.IdFiscaleIVA.IdPaese = DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.IdFiscaleIVA.IdPaese;
                        FatturaElettronicaBody.DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.IdFiscaleIVA.IdCodice = DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.IdFiscaleIVA.IdCodice;
                        FatturaElettronicaBody.DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.CodiceFiscale = DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.CodiceFiscale;

                        FatturaElettronicaBody.DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.Anagrafica = new AnagraficaType();
                        // Choice kinds are cast between the two enums by numeric value, as for the
                        // buyer names, and the two arrays must have equal length.
                        FatturaElettronicaBody.DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.Anagrafica.ItemsElementName = new FattElettr_1_2.ItemsChoiceType3[DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.Anagrafica.ItemsElementName.Length];
                        FatturaElettronicaBody.DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.Anagrafica.Items = new string[DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.Anagrafica.Items.Length];
                        for (int i = 0; i < DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.Anagrafica.Items.Length; i++)
                        {
                            FatturaElettronicaBody.DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.Anagrafica.ItemsElementName[i] = (FattElettr_1_2.ItemsChoiceType3)DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.Anagrafica.ItemsElementName[i];
                            FatturaElettronicaBody.DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.Anagrafica.Items[i] = DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.Anagrafica.Items[i];
                        }
                        if (!string.IsNullOrEmpty(DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.Anagrafica.Titolo))
                        {
                            FatturaElettronicaBody.DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.Anagrafica.Titolo = SetToBasicLatin(DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.Anagrafica.Titolo.Trim());
                        }
                        FatturaElettronicaBody.DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.Anagrafica.CodEORI = DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.Anagrafica.CodEORI;
                        FatturaElettronicaBody.DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.NumeroLicenzaGuida = DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.NumeroLicenzaGuida;
                    }
                    // Vehicle, reason, package count, description and weight unit are copied
                    // without validation.
                    FatturaElettronicaBody.DatiGenerali.DatiTrasporto.MezzoTrasporto = DatiGenerali.DatiTrasporto.MezzoTrasporto;
                    FatturaElettronicaBody.DatiGenerali.DatiTrasporto.CausaleTrasporto = DatiGenerali.DatiTrasporto.CausaleTrasporto;
                    FatturaElettronicaBody.DatiGenerali.DatiTrasporto.NumeroColli = DatiGenerali.DatiTrasporto.NumeroColli;
                    FatturaElettronicaBody.DatiGenerali.DatiTrasporto.Descrizione = DatiGenerali.DatiTrasporto.Descrizione;
                    FatturaElettronicaBody.DatiGenerali.DatiTrasporto.UnitaMisuraPeso = DatiGenerali.DatiTrasporto.UnitaMisuraPeso;

                    // Weights are formatted with 2 decimals. Like the dates that follow, each is
                    // emitted only when its input Specified flag is set.
                    if (DatiGenerali.DatiTrasporto.PesoLordoSpecified)
                    {
                        FatturaElettronicaBody.DatiGenerali.DatiTrasporto.PesoLordoSpecified = true;
                        FatturaElettronicaBody.DatiGenerali.DatiTrasporto.PesoLordo = FormattazioneDecimaliPuntoSepMigliaia(DatiGenerali.DatiTrasporto.PesoLordo, 2);
                    }
                    if (DatiGenerali.DatiTrasporto.PesoNettoSpecified)
                    {
                        FatturaElettronicaBody.DatiGenerali.DatiTrasporto.PesoNettoSpecified = true;
                        FatturaElettronicaBody.DatiGenerali.DatiTrasporto.PesoNetto = FormattazioneDecimaliPuntoSepMigliaia(DatiGenerali.DatiTrasporto.PesoNetto, 2);
                    }
                    if (DatiGenerali.DatiTrasporto.DataOraRitiroSpecified)
                    {
                        FatturaElettronicaBody.DatiGenerali.DatiTrasporto.DataOraRitiroSpecified = true;
                        FatturaElettronicaBody.DatiGenerali.DatiTrasporto.DataOraRitiro = DatiGenerali.DatiTrasporto.DataOraRitiro;
                    }
                    if (DatiGenerali.DatiTrasporto.DataInizioTrasportoSpecified)
                    {
                        FatturaElettronicaBody.DatiGenerali.DatiTrasporto.DataInizioTrasportoSpecified = true;
                        FatturaElettronicaBody.DatiGenerali.DatiTrasporto.DataInizioTrasporto = DatiGenerali.DatiTrasporto.DataInizioTrasporto;
                    }
                    FatturaElettronicaBody.DatiGenerali.DatiTrasporto.TipoResa = DatiGenerali.DatiTrasporto.TipoResa;
                    // The delivery address is copied field by field when present, with no
                    // filtering of empty fields.
                    if (DatiGenerali.DatiTrasporto.IndirizzoResa != null)
                    {
                        FatturaElettronicaBody.DatiGenerali.DatiTrasporto.IndirizzoResa = new IndirizzoType();
                        FatturaElettronicaBody.DatiGenerali.DatiTrasporto.IndirizzoResa.Indirizzo = DatiGenerali.DatiTrasporto.IndirizzoResa.Indirizzo;
                        FatturaElettronicaBody.DatiGenerali.DatiTrasporto.IndirizzoResa.NumeroCivico = DatiGenerali.DatiTrasporto.IndirizzoResa.NumeroCivico;
                        FatturaElettronicaBody.DatiGenerali.DatiTrasporto.IndirizzoResa.CAP = DatiGenerali.DatiTrasporto.IndirizzoResa.CAP;
                        FatturaElettronicaBody.DatiGenerali.DatiTrasporto.IndirizzoResa.Comune = DatiGenerali.DatiTrasporto.IndirizzoResa.Comune;
                        FatturaElettronicaBody.DatiGenerali.DatiTrasporto.IndirizzoResa.Provincia = DatiGenerali.DatiTrasporto.IndirizzoResa.Provincia;
                        FatturaElettronicaBody.DatiGenerali.DatiTrasporto.IndirizzoResa.Nazione = DatiGenerali.DatiTrasporto.IndirizzoResa.Nazione;
                    }
                    if (DatiGenerali.DatiTrasporto.DataOraConsegnaSpecified)
                    {
                        FatturaElettronicaBody.DatiGenerali.DatiTrasporto.DataOraConsegnaSpecified = true;
                        FatturaElettronicaBody.DatiGenerali.DatiTrasporto.DataOraConsegna = DatiGenerali.DatiTrasporto.DataOraConsegna;
                    }
                }
                // The main-invoice reference is copied when present, number and date unchanged.
                if (DatiGenerali.FatturaPrincipale != null)
                {
                    FatturaElettronicaBody.DatiGenerali.FatturaPrincipale = new FatturaPrincipaleType();
                    FatturaElettronicaBody.DatiGenerali.FatturaPrincipale.NumeroFatturaPrincipale = DatiGenerali.FatturaPrincipale.NumeroFatturaPrincipale;
                    FatturaElettronicaBody.DatiGenerali.FatturaPrincipale.DataFatturaPrincipale = DatiGenerali.FatturaPrincipale.DataFatturaPrincipale;
                }

                // DettaglioLinee and DatiRiepilogo are read without null checks, so the input must
                // carry both arrays. Each output array has the input's length and keeps its order.
                FatturaElettronicaBody.DatiBeniServizi = new DatiBeniServiziType();
                FattElettrScambio.DatiBeniServiziType DatiBeniServizi = objIn.FatturaElettronicaBody[0].DatiBeniServizi;

                FatturaElettronicaBody.DatiBeniServizi.DettaglioLinee = new DettaglioLineeType[DatiBeniServizi.DettaglioLinee.Length];
                for (int i = 0; i < DatiBeniServizi.DettaglioLinee.Length; i++)
                {
                    FatturaElettronicaBody.DatiBeniServizi.DettaglioLinee[i] = new DettaglioLineeType();
                    // The line number is copied as is; lines are not renumbered.
                    FatturaElettronicaBody.DatiBeniServizi.DettaglioLinee[i].NumeroLinea = DatiBeniServizi.DettaglioLinee[i].NumeroLinea;
                    if (DatiBeniServizi.DettaglioLinee[i].TipoCessionePrestazioneSpecified)
                    {
                        FatturaElettronicaBody.DatiBeniServizi.DettaglioLinee[i].TipoCessionePrestazioneSpecified = true;
                        FatturaElettronicaBody.DatiBeniServizi.DettaglioLinee[i].TipoCessionePrestazione = DatiBeniServizi.DettaglioLinee[i].TipoCessionePrestazione;
                    }
                    // Article codes are copied pair by pair into a new array when present.
                    if (DatiBeniServizi.DettaglioLinee[i].CodiceArticolo != null)
                    {
                        FatturaElettronicaBody.DatiBeniServizi.DettaglioLinee[i].CodiceArticolo = new CodiceArticoloType[DatiBeniServizi.DettaglioLinee[i].CodiceArticolo.Length];
                        for (int x = 0; x < DatiBeniServizi.DettaglioLinee[i].CodiceArticolo.Length; x++)
                        {
                            FatturaElettronicaBody.DatiBeniServizi.DettaglioLinee[i].CodiceArticolo[x] = new CodiceArticoloType();
                            FatturaElettronicaBody.DatiBeniServizi.DettaglioLinee[i].CodiceArticolo[x].CodiceTipo = DatiBeniServizi.DettaglioLinee[i].CodiceArticolo[x].CodiceTipo;
                            FatturaElettronicaBody.DatiBeniServizi.DettaglioLinee[i].CodiceArticolo[x].CodiceValore = DatiBeniServizi.DettaglioLinee[i].CodiceArticolo[x].CodiceValore;
                        }
                    }
                    FatturaElettronicaBody.DatiBeniServizi.DettaglioLinee[i].Descrizione = DatiBeniServizi.DettaglioLinee[i].Descrizione;
                    // Quantity is optional and, when flagged, formatted with 8 decimals.
                    if (DatiBeniServizi.DettaglioLinee[i].QuantitaSpecified)
                    {
                        FatturaElettronicaBody.DatiBeniServizi.DettaglioLinee[i].QuantitaSpecified = true;
                        FatturaElettronicaBody.DatiBeniServizi.DettaglioLinee[i].Quantita = FormattazioneDecimaliPuntoSepMigliaia(DatiBeniServizi.DettaglioLinee[i].Quantita, 8);
                    }
                    FatturaElettronicaBody.DatiBeniServizi.DettaglioLinee[i].UnitaMisura = DatiBeniServizi.DettaglioLinee[i].UnitaMisura;
                    if (DatiBeniServizi.DettaglioLinee[i].DataInizioPeriodoSpecified)
                    {
                        FatturaElettronicaBody.DatiBeniServizi.DettaglioLinee[i].DataInizioPeriodoSpecified = true;
                        FatturaElettronicaBody.DatiBeniServizi.DettaglioLinee[i].DataInizioPeriodo = DatiBeniServizi.DettaglioLinee[i].DataInizioPeriodo;
                    }
                    if (DatiBeniServizi.DettaglioLinee[i].DataFinePeriodoSpecified)
                    {
                        FatturaElettronicaBody.DatiBeniServizi.DettaglioLinee[i].DataFinePeriodoSpecified = true;
                        FatturaElettronicaBody.DatiBeniServizi.DettaglioLinee[i].DataFinePeriodo = DatiBeniServizi.DettaglioLinee[i].DataFinePeriodo;
                    }
                    // Unit price and total price are always written with 8 decimals. The total is
                    // copied from the input, not recomputed from quantity, price and discounts.
                    FatturaElettronicaBody.DatiBeniServizi.DettaglioLinee[i].PrezzoUnitario = FormattazioneDecimaliPuntoSepMigliaia(DatiBeniServizi.DettaglioLinee[i].PrezzoUnitario, 8);

                    // Line discounts follow the same rules as document-level ones: Tipo copied,
                    // percentage and amount optional with 2 decimals.
                    if (DatiBeniServizi.DettaglioLinee[i].ScontoMaggiorazione != null)
                    {
                        FatturaElettronicaBody.DatiBeniServizi.DettaglioLinee[i].ScontoMaggiorazione = new ScontoMaggiorazioneType[DatiBeniServizi.DettaglioLinee[i].ScontoMaggiorazione.Length];
                        for (int x = 0; x < DatiBeniServizi.DettaglioLinee[i].ScontoMaggiorazione.Length; x++)
                        {
                            FatturaElettronicaBody.DatiBeniServizi.DettaglioLinee[i].ScontoMaggiorazione[x] = new ScontoMaggiorazioneType();
                            FatturaElettronicaBody.DatiBeniServizi.DettaglioLinee[i].ScontoMaggiorazione[x].Tipo = DatiBeniServizi.DettaglioLinee[i].ScontoMaggiorazione[x].Tipo;
                            if (DatiBeniServizi.DettaglioLinee[i].ScontoMaggiorazione[x].PercentualeSpecified)
                            {
                                FatturaElettronicaBody.DatiBeniServizi.DettaglioLinee[i].ScontoMaggiorazione[x].PercentualeSpecified = true;
                                FatturaElettronicaBody.DatiBeniServizi.DettaglioLinee[i].ScontoMaggiorazione[x].Percentuale = FormattazioneDecimaliPuntoSepMigliaia(DatiBeniServizi.DettaglioLinee[i].ScontoMaggiorazione[x].Percentuale, 2);
                            }
                            if (DatiBeniServizi.DettaglioLinee[i].ScontoMaggiorazione[x].ImportoSpecified)
                            {
                                FatturaElettronicaBody.DatiBeniServizi.DettaglioLinee[i].ScontoMaggiorazione[x].ImportoSpecified = true;
                                FatturaElettronicaBody.DatiBeniServizi.DettaglioLinee[i].ScontoMaggiorazione[x].Importo = FormattazioneDecimaliPuntoSepMigliaia(DatiBeniServizi.DettaglioLinee[i].ScontoMaggiorazione[x].Importo, 2);
                            }
                        }
                    }

                    FatturaElettronicaBody.DatiBeniServizi.DettaglioLinee[i].PrezzoTotale = FormattazioneDecimaliPuntoSepMigliaia(DatiBeniServizi.DettaglioLinee[i].PrezzoTotale, 8);
                    // The VAT rate is always written with 2 decimals, whether or not a Natura is
                    // also given.
                    FatturaElettronicaBody.DatiBeniServizi.DettaglioLinee[i].AliquotaIVA = FormattazioneDecimaliPuntoSepMigliaia(DatiBeniServizi.DettaglioLinee[i].AliquotaIVA, 2);
                    if (DatiBeniServizi.DettaglioLinee[i].RitenutaSpecified)
                    {
                        FatturaElettronicaBody.DatiBeniServizi.DettaglioLinee[i].RitenutaSpecified = true;
                        FatturaElettronicaBody.DatiBeniServizi.DettaglioLinee[i].Ritenuta = DatiBeniServizi.DettaglioLinee[i].Ritenuta;
                    }
                    // Line Natura uses its own error kind, so messages tell a line failure from a
                    // summary or fund failure.
                    if (DatiBeniServizi.DettaglioLinee[i].Natura != null)
                    {
                        FatturaElettronicaBody.DatiBeniServizi.DettaglioLinee[i].NaturaSpecified = true;
                        FattElettr_1_2.NaturaType natura = 0;
                        if (!Natura(DatiBeniServizi.DettaglioLinee[i].Natura, ref natura, ref strDettaglio))
                            strErr += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.FEI_NaturaIVALineaEmpty, strDettaglio);
                        else
                            FatturaElettronicaBody.DatiBeniServizi.DettaglioLinee[i].Natura = natura;
                    }

                    // The administration reference passes through SetToBasicLatin for every line.
                    FatturaElettronicaBody.DatiBeniServizi.DettaglioLinee[i].RiferimentoAmministrazione = SetToBasicLatin(DatiBeniServizi.DettaglioLinee[i].RiferimentoAmministrazione);

                    // Other management data: type and text are copied as they are. The number (8
                    // decimals) and the date are carried only when flagged.
                    if (DatiBeniServizi.DettaglioLinee[i].AltriDatiGestionali != null)
                    {
                        FatturaElettronicaBody.DatiBeniServizi.DettaglioLinee[i].AltriDatiGestionali = new AltriDatiGestionaliType[DatiBeniServizi.DettaglioLinee[i].AltriDatiGestionali.Length];
                        for (int x = 0; x < DatiBeniServizi.DettaglioLinee[i].AltriDatiGestionali.Length; x++)
                        {
                            FatturaElettronicaBody.DatiBeniServizi.DettaglioLinee[i].AltriDatiGestionali[x] = new AltriDatiGestionaliType();
                            FatturaElettronicaBody.DatiBeniServizi.DettaglioLinee[i].AltriDatiGestionali[x].TipoDato = DatiBeniServizi.DettaglioLinee[i].AltriDatiGestionali[x].TipoDato;
                            FatturaElettronicaBody.DatiBeniServizi.DettaglioLinee[i].AltriDatiGestionali[x].RiferimentoTesto = DatiBeniServizi.DettaglioLinee[i].AltriDatiGestionali[x].RiferimentoTesto;
                            if (DatiBeniServizi.DettaglioLinee[i].AltriDatiGestionali[x].RiferimentoNumeroSpecified)
                            {
                                FatturaElettronicaBody.DatiBeniServizi.DettaglioLinee[i].AltriDatiGestionali[x].RiferimentoNumeroSpecified = true;
                                FatturaElettronicaBody.DatiBeniServizi.DettaglioLinee[i].AltriDatiGestionali[x].RiferimentoNumero = FormattazioneDecimaliPuntoSepMigliaia(DatiBeniServizi.DettaglioLinee[i].AltriDatiGestionali[x].RiferimentoNumero, 8);
                            }
                            if (DatiBeniServizi.DettaglioLinee[i].AltriDatiGestionali[x].RiferimentoDataSpecified)
                            {
                                FatturaElettronicaBody.DatiBeniServizi.DettaglioLinee[i].AltriDatiGestionali[x].RiferimentoDataSpecified = true;
                                FatturaElettronicaBody.DatiBeniServizi.DettaglioLinee[i].AltriDatiGestionali[x].RiferimentoData = DatiBeniServizi.DettaglioLinee[i].AltriDatiGestionali[x].RiferimentoData;
                            }
                        }
                    }
                }

                // Summary rows are copied one to one. Taxable amount and tax are formatted, not
                // recomputed from the lines.
                FatturaElettronicaBody.DatiBeniServizi.DatiRiepilogo = new DatiRiepilogoType[DatiBeniServizi.DatiRiepilogo.Length];
                for (int i = 0; i < DatiBeniServizi.DatiRiepilogo.Length; i++)
                {
                    FatturaElettronicaBody.DatiBeniServizi.DatiRiepilogo[i] = new DatiRiepilogoType();
                    FatturaElettronicaBody.DatiBeniServizi.DatiRiepilogo[i].AliquotaIVA = FormattazioneDecimaliPuntoSepMigliaia(DatiBeniServizi.DatiRiepilogo[i].AliquotaIVA, 2);
                    if (DatiBeniServizi.DatiRiepilogo[i].Natura != null)
                    {
                        FatturaElettronicaBody.DatiBeniServizi.DatiRiepilogo[i].NaturaSpecified = true;
                        FattElettr_1_2.NaturaType natura = 0;
                        if (!Natura(DatiBeniServizi.DatiRiepilogo[i].Natura, ref natura, ref strDettaglio))
                            strErr += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.FEI_NaturaIVARiepilogoEmpty, strDettaglio);
                        else
                            FatturaElettronicaBody.DatiBeniServizi.DatiRiepilogo[i].Natura = natura;
                    }
                    if (DatiBeniServizi.DatiRiepilogo[i].SpeseAccessorieSpecified)
                    {
                        FatturaElettronicaBody.DatiBeniServizi.DatiRiepilogo[i].SpeseAccessorieSpecified = true;
                        FatturaElettronicaBody.DatiBeniServizi.DatiRiepilogo[i].SpeseAccessorie = FormattazioneDecimaliPuntoSepMigliaia(DatiBeniServizi.DatiRiepilogo[i].SpeseAccessorie, 2);
                    }
                    // Summary rounding uses 8 decimals, unlike the document-level rounding, which
                    // uses 2.
                    if (DatiBeniServizi.DatiRiepilogo[i].ArrotondamentoSpecified)
                    {
                        FatturaElettronicaBody.DatiBeniServizi.DatiRiepilogo[i].ArrotondamentoSpecified = true;
                        FatturaElettronicaBody.DatiBeniServizi.DatiRiepilogo[i].Arrotondamento = FormattazioneDecimaliPuntoSepMigliaia(DatiBeniServizi.DatiRiepilogo[i].Arrotondamento, 8);
                    }
                    FatturaElettronicaBody.DatiBeniServizi.DatiRiepilogo[i].ImponibileImporto = FormattazioneDecimaliPuntoSepMigliaia(DatiBeniServizi.DatiRiepilogo[i].ImponibileImporto, 2);
                    FatturaElettronicaBody.DatiBeniServizi.DatiRiepilogo[i].Imposta = FormattazioneDecimaliPuntoSepMigliaia(DatiBeniServizi.DatiRiepilogo[i].Imposta, 2);
                    if (DatiBeniServizi.DatiRiepilogo[i].EsigibilitaIVASpecified)
                    {
                        FatturaElettronicaBody.DatiBeniServizi.DatiRiepilogo[i].EsigibilitaIVASpecified = true;
                        FatturaElettronicaBody.DatiBeniServizi.DatiRiepilogo[i].EsigibilitaIVA = DatiBeniServizi.DatiRiepilogo[i].EsigibilitaIVA;
                    }
                    // The legal reference text is copied unchanged.
                    FatturaElettronicaBody.DatiBeniServizi.DatiRiepilogo[i].RiferimentoNormativo = DatiBeniServizi.DatiRiepilogo[i].RiferimentoNormativo;
                }

                // For vehicles, only date and total distance are carried.
                if (objIn.FatturaElettronicaBody[0].DatiVeicoli != null)
                {
                    FattElettrScambio.DatiVeicoliType DatiVeicoli = objIn.FatturaElettronicaBody[0].DatiVeicoli;
                    FatturaElettronicaBody.DatiVeicoli = new DatiVeicoliType();
                    FatturaElettronicaBody.DatiVeicoli.Data = DatiVeicoli.Data;
                    FatturaElettronicaBody.DatiVeicoli.TotalePercorso = DatiVeicoli.TotalePercorso;
                }

                // Payment data is optional. Each block's conditions and each detail row's method
                // go through their converters, and each failure adds an error.
                FattElettrScambio.DatiPagamentoType[] DatiPagamento = objIn.FatturaElettronicaBody[0].DatiPagamento;
                if (DatiPagamento != null)
                {
                    FatturaElettronicaBody.DatiPagamento = new DatiPagamentoType[DatiPagamento.Length];
                    for (int i = 0; i < DatiPagamento.Length; i++)
                    {
                        FatturaElettronicaBody.DatiPagamento[i] = new DatiPagamentoType();

                        FattElettr_1_2.CondizioniPagamentoType condizioniPagamento = 0;
                        if (!CondizioniPagamento(DatiPagamento[i].CondizioniPagamento, ref condizioniPagamento, ref strDettaglio))
                            strErr += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.FEI_CondizioniPagamentoEmpty, strDettaglio);
                        else
                            FatturaElettronicaBody.DatiPagamento[i].CondizioniPagamento = condizioniPagamento;

                        if (DatiPagamento[i].DettaglioPagamento != null)
                        {
                            FatturaElettronicaBody.DatiPagamento[i].DettaglioPagamento = new DettaglioPagamentoType[DatiPagamento[i].DettaglioPagamento.Length];
                            for (int x = 0; x < DatiPagamento[i].DettaglioPagamento.Length; x++)
                            {
                                FatturaElettronicaBody.DatiPagamento[i].DettaglioPagamento[x] = new DettaglioPagamentoType();
                                // The beneficiary is copied unchanged.
                                FatturaElettronicaBody.DatiPagamento[i].DettaglioPagamento[x].Beneficiario = DatiPagamento[i].DettaglioPagamento[x].Beneficiario;

                                FattElettr_1_2.ModalitaPagamentoType modalitaPagamento = 0;
                                if (!ModalitaPagamento(DatiPagamento[i].DettaglioPagamento[x].ModalitaPagamento, ref modalitaPagamento, ref strDettaglio))
                                    strErr += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.FEI_ModalitaPagamentoEmpty, strDettaglio);
                                else
                                    FatturaElettronicaBody.DatiPagamento[i].DettaglioPagamento[x].ModalitaPagamento = modalitaPagamento;

                                // Reference date, due date and the other optional dates and
                                // amounts below follow the Specified pattern: copied only when
                                // flagged.
                                if (DatiPagamento[i].DettaglioPagamento[x].DataRiferimentoTerminiPagamentoSpecified)
                                {
                                    FatturaElettronicaBody.DatiPagamento[i].DettaglioPagamento[x].DataRiferimentoTerminiPagamentoSpecified = true;
                                    FatturaElettronicaBody.DatiPagamento[i].DettaglioPagamento[x].DataRiferimentoTerminiPagamento = DatiPagamento[i].DettaglioPagamento[x].DataRiferimentoTerminiPagamento;
                                }
                                FatturaElettronicaBody.DatiPagamento[i].DettaglioPagamento[x].GiorniTerminiPagamento = DatiPagamento[i].DettaglioPagamento[x].GiorniTerminiPagamento;
                                if (DatiPagamento[i].DettaglioPagamento[x].DataScadenzaPagamentoSpecified)
                                {
                                    FatturaElettronicaBody.DatiPagamento[i].DettaglioPagamento[x].DataScadenzaPagamentoSpecified = true;
                                    FatturaElettronicaBody.DatiPagamento[i].DettaglioPagamento[x].DataScadenzaPagamento = DatiPagamento[i].DettaglioPagamento[x].DataScadenzaPagamento;
                                }
                                // The payment amount is always written with 2 decimals.
                                FatturaElettronicaBody.DatiPagamento[i].DettaglioPagamento[x].ImportoPagamento = FormattazioneDecimaliPuntoSepMigliaia(DatiPagamento[i].DettaglioPagamento[x].ImportoPagamento, 2);
                                FatturaElettronicaBody.DatiPagamento[i].DettaglioPagamento[x].CodUfficioPostale = DatiPagamento[i].DettaglioPagamento[x].CodUfficioPostale;
                                FatturaElettronicaBody.DatiPagamento[i].DettaglioPagamento[x].CognomeQuietanzante = DatiPagamento[i].DettaglioPagamento[x].CognomeQuietanzante;
                                FatturaElettronicaBody.DatiPagamento[i].DettaglioPagamento[x].NomeQuietanzante = DatiPagamento[i].DettaglioPagamento[x].NomeQuietanzante;
                                FatturaElettronicaBody.DatiPagamento[i].DettaglioPagamento[x].CFQuietanzante = DatiPagamento[i].DettaglioPagamento[x].CFQuietanzante;
                                // The receipt holder's title is trimmed and passed through
                                // SetToBasicLatin only when non-empty. The other receipt-holder
                                // fields are copied unchanged.
                                if (!string.IsNullOrEmpty(DatiPagamento[i].DettaglioPagamento[x].TitoloQuietanzante))
                                {
                                    FatturaElettronicaBody.DatiPagamento[i].DettaglioPagamento[x].TitoloQuietanzante = SetToBasicLatin(DatiPagamento[i].DettaglioPagamento[x].TitoloQuietanzante.Trim());
                                }
                                FatturaElettronicaBody.DatiPagamento[i].DettaglioPagamento[x].IstitutoFinanziario = DatiPagamento[i].DettaglioPagamento[x].IstitutoFinanziario;
                                // Bank coordinates are copied unchanged and not validated.
                                FatturaElettronicaBody.DatiPagamento[i].DettaglioPagamento[x].IBAN = DatiPagamento[i].DettaglioPagamento[x].IBAN;
                                FatturaElettronicaBody.DatiPagamento[i].DettaglioPagamento[x].ABI = DatiPagamento[i].DettaglioPagamento[x].ABI;
                                FatturaElettronicaBody.DatiPagamento[i].DettaglioPagamento[x].CAB = DatiPagamento[i].DettaglioPagamento[x].CAB;
                                FatturaElettronicaBody.DatiPagamento[i].DettaglioPagamento[x].BIC = DatiPagamento[i].DettaglioPagamento[x].BIC;
                                if (DatiPagamento[i].DettaglioPagamento[x].ScontoPagamentoAnticipatoSpecified)
                                {
                                    FatturaElettronicaBody.DatiPagamento[i].DettaglioPagamento[x].ScontoPagamentoAnticipatoSpecified = true;
                                    FatturaElettronicaBody.DatiPagamento[i].DettaglioPagamento[x].ScontoPagamentoAnticipato = FormattazioneDecimaliPuntoSepMigliaia(DatiPagamento[i].DettaglioPagamento[x].ScontoPagamentoAnticipato, 2);
                                }
                                if (DatiPagamento[i].DettaglioPagamento[x].DataLimitePagamentoAnticipatoSpecified)
                                {
                                    FatturaElettronicaBody.DatiPagamento[i].DettaglioPagamento[x].DataLimitePagamentoAnticipatoSpecified = true;
                                    FatturaElettronicaBody.DatiPagamento[i].DettaglioPagamento[x].DataLimitePagamentoAnticipato = DatiPagamento[i].DettaglioPagamento[x].DataLimitePagamentoAnticipato;
                                }
                                if (DatiPagamento[i].DettaglioPagamento[x].PenalitaPagamentiRitardatiSpecified)
                                {
                                    FatturaElettronicaBody.DatiPagamento[i].DettaglioPagamento[x].PenalitaPagamentiRitardatiSpecified = true;
                                    FatturaElettronicaBody.DatiPagamento[i].DettaglioPagamento[x].PenalitaPagamentiRitardati = FormattazioneDecimaliPuntoSepMigliaia(DatiPagamento[i].DettaglioPagamento[x].PenalitaPagamentiRitardati, 2);
                                }

                                if (DatiPagamento[i].DettaglioPagamento[x].DataDecorrenzaPenaleSpecified)
                                {
                                    FatturaElettronicaBody.DatiPagamento[i].DettaglioPagamento[x].DataDecorrenzaPenaleSpecified = true;
                                    FatturaElettronicaBody.DatiPagamento[i].DettaglioPagamento[x].DataDecorrenzaPenale = DatiPagamento[i].DettaglioPagamento[x].DataDecorrenzaPenale;
                                }

                                FatturaElettronicaBody.DatiPagamento[i].DettaglioPagamento[x].CodicePagamento = DatiPagamento[i].DettaglioPagamento[x].CodicePagamento;


                            }
                        }
                    }
                }

                // Attachments are optional. Each attachment's bytes are copied into a fresh array
                // with Array.Copy, so the output does not share the input buffer. A null
                // Attachment throws on Length and ends in the catch.
                var Allegati = objIn.FatturaElettronicaBody[0].Allegati;
                if (Allegati != null)
                {
                    FatturaElettronicaBody.Allegati = new AllegatiType[Allegati.Length];
                    for (int i = 0; i < Allegati.Length; i++)
                    {
                        FatturaElettronicaBody.Allegati[i] = new AllegatiType();
                        FatturaElettronicaBody.Allegati[i].NomeAttachment = Allegati[i].NomeAttachment;
                        FatturaElettronicaBody.Allegati[i].AlgoritmoCompressione = Allegati[i].AlgoritmoCompressione;
                        FatturaElettronicaBody.Allegati[i].FormatoAttachment = Allegati[i].FormatoAttachment;
                        FatturaElettronicaBody.Allegati[i].DescrizioneAttachment = Allegati[i].DescrizioneAttachment;

                        FatturaElettronicaBody.Allegati[i].Attachment = new byte[Allegati[i].Attachment.Length];
                        Array.Copy(Allegati[i].Attachment, FatturaElettronicaBody.Allegati[i].Attachment, Allegati[i].Attachment.Length);
                    }
                }
                // The output holds a single body wrapping the converted first input body.
                objOut.FatturaElettronicaBody = new FatturaElettronicaBodyType[] { FatturaElettronicaBody };

                // Success is decided only here: any non-empty error text makes the method return
                // false, after objOut is fully attached. Callers must check the return value
                // rather than rely on objOut being non-null.
                if (!string.IsNullOrEmpty(strErr))
                {
                    strErrori = strErr;
                    return false;
                }

                return true;
            }
            catch (Exception er)
            {
                // Any exception, including those from input nodes read without checks, becomes a
                // false result. strErrori then holds the exception's ToString text, stack trace
                // included, and the validation messages gathered in strErr so far are not
                // reported.
                strErrori = er.ToString();
                return false;
            }
        }
        #endregion
       
    }
}
