using GestoreFramework;
using System;
using System.IO;
using Utility;

namespace WelreNia
{
    /// <summary>
    /// Funzioni comuni ai provider di invio/ricezione delle fatture elettroniche
    /// </summary>
    public static class clsHelperProvider
    {
        /// <summary>
        /// Verifica che il provider (per descrizione) esista e sia abilitato all'invio; ne restituisce il codice
        /// </summary>
        public static bool ChkProviderInvio(string codiceProvider, ref int idProvider, ref string err)
        {
            ClsFE_Provider provider = ClsFE_Provider.GetByDescrizione(codiceProvider);
            if (provider == null || !provider.flServizioInvio)
            {
                err += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.ERRORE_CODICE, codiceProvider);
                return false;
            }
            idProvider = provider.Codice;
            return true;
        }

        /// <summary>
        /// Parametri del provider per l'invio (bInvio) o la ricezione
        /// </summary>
        public static bool GetParametriProvider(int idProvider, bool bInvio, ref ClsFE_ProviderParametri.ClsFE_ProviderParametri_Collection listParametri, ref string err)
        {
            listParametri = ClsFE_ProviderParametri.GetAllCollectionByProvider(idProvider, bInvio);
            if (listParametri == null || listParametri.Count == 0)
            {
                err += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.ERRORE_32, idProvider.ToString());
                return false;
            }
            return true;
        }

        /// <summary>
        /// Legge il file della fattura e il tipo documento FE a cui appartiene
        /// </summary>
        public static bool GetInfoFile(string pathFile, ref byte[] fileIn, ref ClsFE_TipoDocumento feTipoDocumento, ref string err, bool chkIsFEAlreadyClean)
        {
            try
            {
                fileIn = File.ReadAllBytes(pathFile);

                string dittaImprontaInf = "", codiceFiscale = "", partitaIva = "", serieNumero = "", ragioneSociale = "", tipoDocGestionale = "", codiceFiscalePrestatore = "";
                bool bFirmato = false;
                DateTime data = DateTime.MinValue;
                ClsDocumento doc = null;
                return ClsFE_Consolle.GetDocFatturaElettronicaImportManuale(pathFile, false, false, ref dittaImprontaInf, ref bFirmato, ref feTipoDocumento,
                    ref err, ref doc, ref data, ref codiceFiscale, ref partitaIva, ref serieNumero, ref ragioneSociale, ref tipoDocGestionale, ref codiceFiscalePrestatore, !chkIsFEAlreadyClean);
            }
            catch (Exception ex)
            {
                err += ex.Message;
                return false;
            }
        }
    }
}
