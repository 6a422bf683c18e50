/*
 * Reports whether the MATRICOLARIO parameter for the current company and login is "S", compared
 * after ToUpper so "s" also counts.
 */
using System;

namespace GestoreFramework
{
    public class Cls_Pers_HH_Parametri_Gardenia : Cls_Base
    {
        public static bool IsPersonalizzazioniGardenia()
        {
            string valore = string.Empty;

            ClsElencoParametriValori.GetValore(Utility.ClsParametriPersonalizzazioni.Paramtri.MATRICOLARIO, ClsFramework.CodiceDitta, ClsFramework.Login, out valore);

            return valore.ToUpper() == "S";
        }
    }
}
