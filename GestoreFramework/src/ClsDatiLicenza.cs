/*
 * Carries license data as plain properties with no checks or logic: two groups of four strings,
 * for Cliente and for Rivenditore, a program version, the Codice and CodiceControllo strings, an
 * expiry kept as text, and a list of ClsDatiModulo entries. Each entry pairs a module code with a
 * user count. Every property just stores and returns what the caller sets. Format and consistency
 * between fields therefore depend entirely on the code that fills the object.
 */
using System.Collections.Generic;

namespace GestoreFramework
{
    public class ClsDatiLicenza
    {
        string ragSocCliente;
        string pivaCliente;
        string comuneCliente;
        string provCliente;
        string ragSocRivenditore;
        string pivaRivenditore;
        string comuneRivenditore;
        string provRivenditore;
        string versioneProgramma;
        string _codice;
        /// <summary>
        /// Starts as null because the constructor creates no list; code that reads ModuliAcquistati
        /// must handle null until a list is assigned.
        /// </summary>
        List<ClsDatiModulo> moduliAcquistati;
        /// <summary>
        /// Kept as a string, so this class enforces no date format and does no parsing or range
        /// check on the expiry.
        /// </summary>
        string dataScadenza;
        /// <summary>
        /// Stored as given; this class does not compute it or compare it with the other fields.
        /// </summary>
        string codiceControllo;

        #region Construttori distruttori
        public ClsDatiLicenza()
        {

        }
        #endregion

        #region Properties
        public string RagSocCliente
        {
            get
            {
                return ragSocCliente;
            }
            set
            {
                ragSocCliente = value;
            }
        }
        public string PivaCliente
        {
            get
            {
                return pivaCliente;
            }
            set
            {
                pivaCliente = value;
            }
        }
        public string ComuneCliente
        {
            get
            {
                return comuneCliente;
            }
            set
            {
                comuneCliente = value;
            }
        }
        public string ProvCliente
        {
            get
            {
                return provCliente;
            }
            set
            {
                provCliente = value;
            }
        }
        public string RagSocRivenditore
        {
            get
            {
                return ragSocRivenditore;
            }
            set
            {
                ragSocRivenditore = value;
            }
        }
        public string PivaRivenditore
        {
            get
            {
                return pivaRivenditore;
            }
            set
            {
                pivaRivenditore = value;
            }
        }
        public string ComuneRivenditore
        {
            get
            {
                return comuneRivenditore;
            }
            set
            {
                comuneRivenditore = value;
            }
        }
        public string ProvRivenditore
        {
            get
            {
                return provRivenditore;
            }
            set
            {
                provRivenditore = value;
            }
        }
        public string VersioneProgramma
        {
            get
            {
                return versioneProgramma;
            }
            set
            {
                versioneProgramma = value;
            }
        }
        public string Codice
        {
            get
            {
                return _codice;
            }
            set
            {
                _codice = value;
            }
        }
        /// <summary>
        /// The setter keeps the caller's list reference rather than a copy, so later changes to
        /// that list show through this property, and the reverse.
        /// </summary>
        public List<ClsDatiModulo> ModuliAcquistati
        {
            get
            {
                return moduliAcquistati;
            }
            set
            {
                moduliAcquistati = value;
            }
        }
        public string DataScadenza
        {
            get
            {
                return dataScadenza;
            }
            set
            {
                dataScadenza = value;
            }
        }
        public string CodiceControllo
        {
            get
            {
                return codiceControllo;
            }
            set
            {
                codiceControllo = value;
            }
        }

        #endregion        
    }

    /// <summary>
    /// One entry of ModuliAcquistati, pairing a module code with a user count. The fields start as
    /// null and 0 and no range is checked, so a zero or negative NumUtenti is accepted exactly as
    /// set.
    /// </summary>
    public class ClsDatiModulo
    {
        string codModulo;
        int numUtenti;

        #region Construttori distruttori
        public ClsDatiModulo()
        {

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
        /// <summary>
        /// Plain int with no limit, so any value a caller assigns, including one below zero, is
        /// returned unchanged.
        /// </summary>
        public int NumUtenti
        {
            get
            {
                return numUtenti;
            }
            set
            {
                numUtenti = value;
            }
        }
        #endregion
    }
}
