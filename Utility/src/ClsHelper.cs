using System;

namespace Utility
{
    public static class ClsHelper
    {
        // Data e ora correnti: data completa "gg/MM/aaaa HH:mm:ss" e ora "HH:mm:ss" (i chiamanti ne fanno nomi di file togliendo "/" e ":").
        public static void GetDataCompleta(ref string data, ref string ora)
        {
            DateTime adesso = DateTime.Now;
            data = adesso.ToString("dd/MM/yyyy HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture);
            ora = adesso.ToString("HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture);
        }

        // Toglie dal codice fiscale letto da smart card o certificato il prefisso del paese (es. "TINIT-", "IT:").
        public static void EliminaPrefissoCodFiscale(ref string codFiscale)
        {
            if (string.IsNullOrEmpty(codFiscale)) return;
            int i = codFiscale.LastIndexOfAny(new char[] { '-', ':' });
            if (i >= 0) codFiscale = codFiscale.Substring(i + 1);
            codFiscale = codFiscale.Trim();
        }
    }
}
