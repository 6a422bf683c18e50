using System;
using DB;

namespace DB
{
    /// <summary>
    /// Classe (Business Object) Validator per l'entità leads
    /// Creato il 03/03/2016
    /// </summary>
    public class leads_Validation
    {
        public leads_Validation()
        { 

        }
    }
}
