using Vintasoft.Barcode;
using System.Collections.Generic;

namespace VelneNex
{
    class CompareBarcodeInfo : IEqualityComparer<IBarcodeInfo>
    {
        #region IEqualityComparer membri
        public bool Equals(IBarcodeInfo x, IBarcodeInfo y)
        {
            //Verifica se il valore dei nostri codici a barre sono uguali
            if (x.Value == y.Value)
                return true;
            return false;
        }
        public int GetHashCode(IBarcodeInfo codeh)
        {
            return 0;
        }

        #endregion
    }
}
