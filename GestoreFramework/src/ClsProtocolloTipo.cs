/*
 * Maps protocol-type rows (Tipo and Descrizione) between DB.ProtocolloTipo and this business
 * class. GetByPk and GetAllCollection read through the DB layer and convert each record with
 * ValorizzaClasseByDB, returning null after an exception reported to GestoreMessaggi.
 * GetAllDatatable hands back the DB layer's DataTable without its Descrizione column.
 */
using System;
using System.Collections.Generic;

namespace GestoreFramework
{
    public class ClsProtocolloTipo : Cls_Base
    {
        private string _Tipo;
        private string _Descrizione;
        private const string NomeClasse = "ClsProtocolloTipo";

        public string Tipo { get => _Tipo; set => _Tipo = value; }
        public string Descrizione { get => _Descrizione; set => _Descrizione = value; }

 #region "COSTRUTTORI"
        /// <summary>
        /// costruttore
        /// </summary>
        public ClsProtocolloTipo()
        {
        }

        /// <summary>
        /// costruttore
        /// </summary>
        public ClsProtocolloTipo(object senderPerGestore) : base(senderPerGestore)
        {
        }
        #endregion "COSTRUTTORI"

        #region ""
        /// <summary>
        /// valorizza classe db
        /// </summary>
        private DB.ProtocolloTipo ValorizzaRecord()
        {
            // Builds a new DB record from the two current properties; there are no flags or casts
            // to convert.
            return new DB.ProtocolloTipo
            {
                Tipo = this.Tipo,
                Descrizione = this.Descrizione
            };
        }

        /// <summary>
        /// Does no null check, so callers must pass a non-null record.
        /// </summary>
        static ClsProtocolloTipo ValorizzaClasseByDB(DB.ProtocolloTipo objDb)
        {
            return new ClsProtocolloTipo
            {
                Tipo = objDb.Tipo,
                Descrizione = objDb.Descrizione
            };
        }
        #endregion ""

        #region "lETTURA / RICERCA"

        /// <summary>
        /// carica un record tramite chiave primaria
        /// </summary>
        /// <param name="Tipoprot">tipo di protocollo</param>
        /// <returns>restituisce oggetto classe popolato, o null in caso di fault</returns>
        public static ClsProtocolloTipo GetByPk(string Tipoprot)
        {
            // dichiarazioni
            string NomeFunzione = "GetByPk";
            string chiamante = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                DB.ProtocolloTipo objDB = DB.ProtocolloTipo.GetByPk(Tipoprot);
                if (objDB != null)
                {
                    // Reached only for a non-null record, which is what ValorizzaClasseByDB needs.
                    return ClsProtocolloTipo.ValorizzaClasseByDB(objDB);
                }
                return null;
            }
            catch (Exception e)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, chiamante, e.ToString(), Utility.ClsStrutture.enumTipoErrore.FATAL);
                return null;
            }
        }

        /// <summary>
        /// carica tutti i record
        /// </summary>
        /// <returns>restituisce la collection popolata, o null in caso di fault</returns>
        public static ClsProtocolloTipo_Collection GetAllCollection()
        {
            // dichiarazioni
            string NomeFunzione = "GetAllCollection";
            string chiamante = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                DB.ProtocolloTipo_Collection objDbC = DB.ProtocolloTipo.GetAllCollection();
                ClsProtocolloTipo_Collection objC = new ClsProtocolloTipo_Collection();

                // With no records the empty collection is returned, so null means only that an
                // exception occurred.
                if (objDbC != null)
                {
                    foreach (DB.ProtocolloTipo obj in objDbC)
                    {
                        objC.Add(ClsProtocolloTipo.ValorizzaClasseByDB(obj));
                    }
                }

                return objC;
            }
            catch (Exception e)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, chiamante, e.ToString(), Utility.ClsStrutture.enumTipoErrore.FATAL);
                return null;
            }

        }
        #endregion "lETTURA / RICERCA"

        public static System.Data.DataTable GetAllDatatable()
        {
            // dichiarazioni
            string NomeFunzione = "GetAllCollection";
            string chiamante = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                // Errors here are reported under the label built from "GetAllCollection", the name
                // set just above.
                System.Data.DataTable dt = DB.ProtocolloTipo.GetAllDatatable();
                // With no rows the table is returned unchanged, Descrizione column included, so
                // callers can see two different column sets.
                if (dt != null && dt.Rows.Count > 0)
                {
                    // Throws if the table has no Descrizione column; the catch then reports it and
                    // returns null instead of the table.
                    dt.Columns.Remove("Descrizione");
                }
                return dt;
            }
            catch (Exception e)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, chiamante, e.ToString(), Utility.ClsStrutture.enumTipoErrore.FATAL);
                return null;
            }
            
        }
    }

    /// <summary>
    /// Declared outside ClsProtocolloTipo, so callers use it by its own name;
    /// TotaleRighePerPaginazione only stores a number and GetAllCollection leaves it at 0.
    /// </summary>
    [Serializable()]
    public class ClsProtocolloTipo_Collection : List<ClsProtocolloTipo>
    {
        private int _totaleRighePerPaginazione;

        public ClsProtocolloTipo_Collection() : base()
        {
        }

        /// <summary>
        /// Gestire incremento e variazione di questa per metterla a zero e riab per incrementare
        /// </summary>
        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }

    }
}
