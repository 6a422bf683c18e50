using System;
using Utility;

namespace GestoreFramework
{
    /// <summary>
    /// Base delle classi di GestoreFramework: il sender a cui il gestore messaggi riporta gli errori e il nome del chiamante.
    /// Deriva da ClsStrutture perché le sottoclassi usano i suoi tipi (enumTipoErrore, ...) senza qualificarli.
    /// </summary>
    public class Cls_Base : ClsStrutture, IDisposable
    {
        public enum enTipoErrore { INTERNO = (int)ClsStrutture.enumTipoErrore.ERRORE }

        public object senderPerGestore = null;
        public string NomeMetodo = String.Empty;

        public Cls_Base()
        {
        }

        public Cls_Base(object sender)
        {
            senderPerGestore = sender;
        }

        public static string GetChiamante(string NomeClasse, string NomeMetodo)
        {
            return NomeClasse + "." + NomeMetodo;
        }

        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        public virtual void Dispose(bool disposing)
        {
            senderPerGestore = null;
        }
    }
}
