using System;
using System.Collections.Generic;

/// <summary>
/// Il campo sender è stato aggiunto per mantenere la funzionalità di passare
/// l'evento di errore della descendente al chiamante.
/// Va popolato in corrispondenza dei costruttori della class,
/// ma purtroppo non può essere generalizzato, perchè i costruttori
/// con sender hanno codici differenti.
/// </summary>


namespace GestoreFramework
{
    [Serializable]
    public class ClsFileNonVisibiliVisualizzatore_Collection : List<ClsFileNonVisibiliVisualizzatore>
    {
        public ClsFileNonVisibiliVisualizzatore_Collection()
            : base()
        { }

        int _totaleRighePerPaginazione;
        public int TotaleRighePerPaginazione
        {
            set { _totaleRighePerPaginazione = value; }
            get { return _totaleRighePerPaginazione; }
        }
    }
}
