/*
 * Hands out decreasing negative numbers from a counter row read through DB.Progressivi with the
 * key ("BN", 0). The new value is written back before it is returned, so the next call gets a
 * lower one.
 */
using Utility;


namespace GestoreFramework
{
    public class ClsProgressivo : Cls_Base
    {
        private const string NomeClasse = "ClsProgressivo";
        public static object senderStatico;


        public ClsProgressivo() { }

        public ClsProgressivo(object senderPerGestore)
            : base(senderPerGestore)
        { }

        public string Tipologia { get => _Tipologia; set => _Tipologia = value; }
        public int? Codice { get => _Codice; set => _Codice = value; }
        public int? Progressivo { get => _Progressivo; set => _Progressivo = value; }

        private string _Tipologia;
        private int? _Codice;
        private int? _Progressivo;


        public static bool GetMinValueBN(out int min, out string msg)
        {
            min = 0;
            msg = string.Empty;
            try
            {
                DB.Progressivi p = DB.Progressivi.GetByPk("BN", 0);

                if (p == null)
                {
                    msg = "Progressivo per concorrenza bus salvataggio doc non trovato";
                    return false;
                }

                // Decrements the stored value and forces any result that is not negative to -1. A
                // stored 0 gives -1, and a stored 10 gives 9, which is reset to -1. A stored -5
                // gives -6, which is kept, because the C# remainder of a negative number stays
                // negative.
                p.Progressivo = (p.Progressivo - 1) % (int.MaxValue - 1);
                if (p.Progressivo >= 0)
                    p.Progressivo = -1;

                p.Update();

                min = p.Progressivo.Value;
                return true;
            }
            catch (System.Exception exp)
            {
                msg = exp.Message;
                return false;
            }
        }
    }
}
