using System;
using DB;

namespace DB
{
    /// <summary>
    /// Classe (Business Object) Validator per l'entità Anagrafica Lead e Contatti [cract]
    /// Creato il 04/03/2016
    /// </summary>
    public class cract_Validation
    {
        public cract_Validation()
        { 

        }
    }
}
