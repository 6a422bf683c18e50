/*
 * Pairs a text value with the CorpoCategoria that describes it, so that ValidaTipoDato can check
 * the value against that category.
 */
using Utility;

namespace GestoreFramework
{
    public class ValoriCorpoDocumento : Cls_Base
    {
        private string valore;
        private CorpoCategoria corpoCat;

        public ValoriCorpoDocumento(object senderPerGestore)
            : base(senderPerGestore)
        {
            this.senderPerGestore = senderPerGestore;
        }

        #region Proprieta

        public string Valore
        {
            get { return valore; }
            set { valore = value; }
        }

        public CorpoCategoria CorpoCat
        {
            get { return corpoCat; }
            set { corpoCat = value; }
        }
        #endregion

        public bool ValidaTipoDato(out string valRet)
        {
            valRet = string.Empty;
            // CorpoCat must be set before this call, even for a null value, because its sender is
            // overwritten first so that ValidaValore reports against this object's sender.
            CorpoCat.senderPerGestore = senderPerGestore;
            // A null value counts as valid and leaves valRet empty; otherwise both the result and
            // valRet come from ValidaValore.
            if (valore != null)
            {
                if (corpoCat.ValidaValore(valore, out valRet))
                {                    
                    return true;
                }                
            }
            else
                return true;

            return false;
        }
    }
}
