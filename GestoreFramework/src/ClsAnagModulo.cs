/*
 * Holds the settings of one module as plain properties: a string code, an enumModuli identifier, a
 * description, a description row count and two flags. Visibile and AttivazionePc start true, and
 * the other fields keep their type defaults until set. Disposing the object only marks it as
 * disposed, because it holds nothing to release.
 */
using System;
using static Utility.ClsStrutture;
using GestoreMessaggi;

namespace GestoreFramework
{
    public class ClsAnagModulo : IDisposable
    {

        private string codModulo;
        private string descrizione;
        enumModuli idModulo;
        private int numRigheDes;
        private bool bVisibile = true;
        private bool bAttivazionePc = true;

        #region Construttore distruttore
        public ClsAnagModulo()
        {

        }

        /// <summary>
        /// Runs only if the object was never disposed explicitly, because IDisposable.Dispose
        /// suppresses finalization; it passes false so that managed state is not touched.
        /// </summary>
        ~ClsAnagModulo()
        {
            Dispose(false);
        }
        #endregion

        #region Properties
        public string CodModulo
        {
            get
            {
                return codModulo;
            }
            set
            {
                codModulo = value;
            }
        }

        public enumModuli IdModulo
        {
            get
            {
                return idModulo;
            }
            set
            {
                idModulo = value;
            }
        }

        public string Descrizione
        {
            get
            {
                return descrizione;
            }
            set
            {
                descrizione = value;
            }
        }

        public int NumRigheDes
        {
            get
            {
                return numRigheDes;
            }
            set
            {
                numRigheDes = value;
            }
        }

        public bool Visibile
        {
            get
            {
                return bVisibile;
            }
            set
            {
                bVisibile = value;
            }
        }

        public bool AttivazionePc
        {
            get
            {
                return bAttivazionePc;
            }
            set
            {
                bAttivazionePc = value;
            }
        }
        #endregion

        #region  IDisposable Support
        /// <summary>
        /// Guards Dispose(bool) so that repeated calls, from code or from the finalizer, take
        /// effect only once.
        /// </summary>
        private bool disposedValue = false;

        protected virtual void Dispose(bool disposing)
        {
            if (!disposedValue)
            {
                disposedValue = true;

            }
        }

        /// <summary>
        /// Implemented explicitly, so it can be reached only through an IDisposable reference or a
        /// using block, not as a public method of ClsAnagModulo.
        /// </summary>
        void IDisposable.Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }
        #endregion
    }
}
