/*
 * Connects the program to an external integration assembly loaded at run time by reflection from
 * the application folder, and declares the data contract classes for the JSON replies it returns.
 * IsPersonalizzazioniFenberia reads a parameter through ClsElencoParametriValori.GetValore to
 * decide whether the integration applies for the current company and login. The send and query
 * methods each check for the assembly file, load it, find a fixed type and method by name, create
 * an instance and invoke the method. The send methods read out-parameters back from the argument
 * array. These methods catch their exceptions and signal failure as false with an error string, or
 * as null after an error report.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Reflection;

namespace GestoreFramework
{
    #region Classi di comodo JSon

    using System.Runtime.Serialization;

    /// <summary>
    /// Top-level shape of the JSON reply: a service block with the call outcome and a result block
    /// with the processing data. DataMember names fix the JSON keys, so renaming a property does
    /// not change the key that is read.
    /// </summary>
    [DataContract]
    public class RootobjectWrapperFenberia
    {
        [DataMember(Name = ("Servizio"))]
        public Servizio Servizio { get; set; }

        [DataMember(Name = ("Risultato"))]
        public Risultato Risultato { get; set; }
    }

    [DataContract]
    public class Servizio
    {
        [DataMember(Name = ("Esito"))]
        public string Esito { get; set; }

        [DataMember(Name = ("Dettaglio"))]
        public string Dettaglio { get; set; }
    }

    [DataContract]
    public class Risultato
    {

        /// <summary>
        /// Same name and type as the id returned by the send methods and taken by the query
        /// methods.
        /// </summary>
        [DataMember(Name = ("ID_Lavorazione"))]
        public int ID_Lavorazione { get; set; }

        [DataMember(Name = ("EsitoStato"))]
        public string EsitoStato { get; set; }

        [DataMember(Name = ("Stato"))]
        public string Stato { get; set; }

        [DataMember(Name = ("RdV"))]
        public string RdV { get; set; }

    }
    #endregion

    /// <summary>
    /// Medodi di integrazione  HH fenberia
    /// </summary>
    public class Cls_Pers_HH_Parametri_Fenberia : GestoreFramework.Cls_Base
    {

        /// <summary>
        /// File name looked up under ClsFramework.PATH_APPLICAZIONE. When the file is absent, every
        /// integration call fails before anything is loaded.
        /// </summary>
        private const string C_PATH_INTEGRAZIONE_FENBERIA_DLL = "VELTADEX_FenberiaWrapper.dll";

        
        #region metodi       

        /// <summary>
        /// Verificare se personalizzare FENBERIA
        /// </summary>
        public static bool IsPersonalizzazioniFenberia()
        {
            // GetValore leaves the value empty when no level is set, so the integration is off
            // unless the parameter is 'S'. The comparison ignores case, so 's' also turns it on.
            string paramValore = string.Empty;
            ClsElencoParametriValori.GetValore(Utility.ClsParametriPersonalizzazioni.Paramtri.UsaBycappo, GestoreFramework.ClsFramework.CodiceDitta, GestoreFramework.ClsFramework.Login, out paramValore);
            return (paramValore.ToUpper() == "S");
        }

        /// <summary>
        /// Fenberia invio documenti
        /// </summary>
        public static bool Fenberia_InvioDocumenti(List<Utility.Documento> ltRet, GestoreFramework.TestaTipoDocumento tipoDocAssociatoLotto, bool soloPdVZip, string pathFileZip, string codDittImpInformatica, string CodLotto, out int numDocElaborati, out string  errore, out int ID_Lavorazione)
        {
            string NomeFunzione = "Fenberia_InvioDocumenti";
            string DescrizioneChiamate = GetChiamante("Cls_Pers_HH_Parametri_Fenberia", NomeFunzione);

            errore = "";
            numDocElaborati = 0;
            ID_Lavorazione = -1;

            try
            { 
                //carico la dll se presente
                string pathDll = Path.Combine(GestoreFramework.ClsFramework.PATH_APPLICAZIONE, C_PATH_INTEGRAZIONE_FENBERIA_DLL);
                // Checked first so a missing file gives a readable message in errore instead of a
                // load exception.
                if (!File.Exists(pathDll))
                {
                    errore = "Nessuna dll di integrazione trovata in " + pathDll;
                    return false;
                }
                // LoadFrom with the same path returns the assembly already loaded, so repeated
                // calls do not load it twice.
                Assembly extDll = Assembly.LoadFrom(pathDll);
                // Type and method are found by name. If the type is missing, the GetMethod call
                // throws, and the catch reports it and returns false.
                Type type = extDll.GetType("VELTADEX_FenberiaWrapper.Fenberia");
                MethodInfo method = type.GetMethod("Fenberia_InvioDocumenti");
                if (method == null)
                {
                    errore = "Metodo 'Fenberia_InvioDocumenti' non trovato in " + pathDll;
                    return false;
                }
                // Argument order must match the target method's parameters by position. The last
                // three slots stand for its out parameters and start with the defaults set above:
                // 0, empty and -1.
                object[] param = new object[] { ltRet, tipoDocAssociatoLotto, soloPdVZip, pathFileZip, codDittImpInformatica, CodLotto, numDocElaborati, errore, ID_Lavorazione };
                
                // creo istanza
                Object objAgent = Activator.CreateInstance(type);

                // eseguo
                Object resultObjInvoke = method.Invoke(objAgent, param);

                // cambiano il risultato
                numDocElaborati = (int)param[6];
                // Invoke writes out-parameter values back into the argument array, so results are
                // read from slots 6, 7 and 8 after the call rather than from the local variables.
                errore = (string)param[7];
                ID_Lavorazione = (int)param[8];

                // The invoked method's boxed return value is unboxed to bool; any other return
                // type throws and is reported.
                return (bool) resultObjInvoke;
            }
            catch (Exception ex)
            {
                // Reported with a null sender because the method is static.
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, DescrizioneChiamate, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Bloccante);
                return false;
            } 
        }

        /// <summary>
        /// Same flow as the overload above, with the zip-only flag fixed to false and the zip path
        /// empty, so the target method still receives all nine arguments.
        /// </summary>
        public static bool Fenberia_InvioDocumenti(List<Utility.Documento> ltRet, GestoreFramework.TestaTipoDocumento tipoDocAssociatoLotto, string codDittImpInformatica, string CodLotto, out int numDocElaborati, out string errore, out int ID_Lavorazione)
        {
            string NomeFunzione = "Fenberia_InvioDocumenti";
            string DescrizioneChiamate = GetChiamante("Cls_Pers_HH_Parametri_Fenberia", NomeFunzione);

            errore = "";
            numDocElaborati = 0;
            ID_Lavorazione = -1;

            try
            {
                //carico la dll se presente
                string pathDll = Path.Combine(GestoreFramework.ClsFramework.PATH_APPLICAZIONE, C_PATH_INTEGRAZIONE_FENBERIA_DLL);
                if (!File.Exists(pathDll))
                {
                    errore = "Nessuna dll di integrazione trovata in " + pathDll;
                    return false;
                }
                Assembly extDll = Assembly.LoadFrom(pathDll);
                Type type = extDll.GetType("VELTADEX_FenberiaWrapper.Fenberia");
                MethodInfo method = type.GetMethod("Fenberia_InvioDocumenti");
                if (method == null)
                {
                    errore = "Metodo 'Fenberia_InvioDocumenti' non trovato in " + pathDll;
                    return false;
                }
                object[] param = new object[] { ltRet, tipoDocAssociatoLotto, false, "", codDittImpInformatica, CodLotto, numDocElaborati, errore, ID_Lavorazione };

                // creo istanza
                Object objAgent = Activator.CreateInstance(type);

                // eseguo
                Object resultObjInvoke = method.Invoke(objAgent, param);

                // cambiano il risultato
                numDocElaborati = (int)param[6];
                errore = (string)param[7];
                ID_Lavorazione = (int)param[8];
                
                return (bool)resultObjInvoke;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, DescrizioneChiamate, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Bloccante);
                return false;
            }
        }

        /// <summary>
        /// Queries by processing id and company code. Unlike the send methods, failures are
        /// reported through GestoreMessaggi and signalled only by a null result.
        /// </summary>
        public static RootobjectWrapperFenberia Fenberia_GetStatoPdV(int ID_Lavorazione, string codiceDittaImpInformatica)
        {
            string NomeFunzione = "Fenberia_GetStatoPdV";
            string DescrizioneChiamate = GestoreFramework.Cls_Base.GetChiamante("Cls_Pers_HH_Parametri_Fenberia", NomeFunzione);

            try
            {
                string pathDll = Path.Combine(GestoreFramework.ClsFramework.PATH_APPLICAZIONE, C_PATH_INTEGRAZIONE_FENBERIA_DLL);
                if (!File.Exists(pathDll))
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, DescrizioneChiamate, "Metodo 'Fenberia_GetStatoPdV' non trovato in " + pathDll, Utility.ClsStrutture.enumTipoErrore.Bloccante);
                    return null;
                }
                Assembly extDll = Assembly.LoadFrom(pathDll);
                Type type = extDll.GetType("VELTADEX_FenberiaWrapper.Fenberia");
                MethodInfo method = type.GetMethod("Fenberia_GetStatoPdV");
                if (method == null)
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, DescrizioneChiamate, "Metodo 'Fenberia_GetStatoPdV' non trovato in " + pathDll, Utility.ClsStrutture.enumTipoErrore.Bloccante);
                    return null;
                }
                // Two arguments matched by position. The result is cast to
                // RootobjectWrapperFenberia, so the external method must return that type as
                // defined in this assembly; any other type throws InvalidCastException, which is
                // reported.
                object[] param = new object[] { ID_Lavorazione, codiceDittaImpInformatica };

                // creo istanza
                Object objAgent = Activator.CreateInstance(type);

                // eseguo
                return (RootobjectWrapperFenberia)method.Invoke(objAgent, param);

            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, DescrizioneChiamate, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Bloccante);
                return null;
            }
        }

        /// <summary>
        /// Same flow as Fenberia_GetStatoPdV, but it invokes the method named Fenberia_GetRdV and
        /// returns its reply as a RootobjectWrapperFenberia.
        /// </summary>
        public static RootobjectWrapperFenberia Fenberia_GetRdV(int ID_Lavorazione, string codiceDittaImpInformatica)
        {
            string NomeFunzione = "Fenberia_GetRdV";
            string DescrizioneChiamate = GetChiamante("Cls_Pers_HH_Parametri_Fenberia", NomeFunzione);

            try
            {
                string pathDll = Path.Combine(GestoreFramework.ClsFramework.PATH_APPLICAZIONE, C_PATH_INTEGRAZIONE_FENBERIA_DLL);
                if (!File.Exists(pathDll))
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, DescrizioneChiamate, "Metodo 'Fenberia_GetStatoPdV' non trovato in " + pathDll, Utility.ClsStrutture.enumTipoErrore.Bloccante);
                    return null;
                }
                Assembly extDll = Assembly.LoadFrom(pathDll);
                Type type = extDll.GetType("VELTADEX_FenberiaWrapper.Fenberia");
                MethodInfo method = type.GetMethod("Fenberia_GetRdV");
                if (method == null)
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, DescrizioneChiamate, "Metodo 'Fenberia_GetStatoPdV' non trovato in " + pathDll, Utility.ClsStrutture.enumTipoErrore.Bloccante);
                    return null;
                }
                // Same argument order as the status query: processing id first, then company code.
                object[] param = new object[] { ID_Lavorazione, codiceDittaImpInformatica };

                // creo istanza
                Object objAgent = Activator.CreateInstance(type);

                // eseguo
                return (RootobjectWrapperFenberia)method.Invoke(objAgent, param);

            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, DescrizioneChiamate, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Bloccante);
                return null;
            }
        }
        #endregion
    }
}
