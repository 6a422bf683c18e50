/*
 * Deserialises an electronic-invoice XML byte stream into the object type of the requested schema
 * version. It reports failure through the bool result and err instead of throwing.
 */
using System;
using Utility;

namespace VELTADEX.Dll
{
    public partial class FEGateway
    {
        /// <summary>
        /// FattElettr_GetObjFattElettrStreamXml
        /// </summary>
        /// <param name="versione"></param>
        /// <param name="streamXml"></param>
        /// <param name="objFattElettr"></param>
        /// <param name="err"></param>
        protected bool FattElettr_GetObjFattElettrStreamXml(ClsVersione.VersioneFatturaElettronica versione, ref byte[] streamXml, ref object objFattElettr, out string err)
        {
            err = null;
            try
            {
                string innerXml = null;
                // V1_1 selects the 1.1 type; any other version value gets the 1.2 type.
                Type tipo = versione == ClsVersione.VersioneFatturaElettronica.V1_1 ? typeof(FattElettr_1_1.FatturaElettronicaType) : typeof(FattElettr_1_2.FatturaElettronicaType);
                objFattElettr = ByteArrayToObject(tipo, streamXml, ref innerXml);
                return true;
            }
            catch (Exception ex)
            {
                // err gets the full exception text and stays null on success.
                err = ex.ToString();
            }
            return false;
        }
    }
}
