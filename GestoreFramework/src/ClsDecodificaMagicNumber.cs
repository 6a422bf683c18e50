/*
 * Holds DecodificaMagicNumber rows as business objects with an Id, a Tipo, hex and ISO forms, and
 * a length. GetByPk, GetAllCollection and GetByTipo each call the matching
 * DB.DecodificaMagicNumber query and convert every record through ValorizzaClasseByDB.
 * ValorizzaRecord builds the reverse DB record from the properties. Read errors go to the message
 * manager with a null sender and are replaced by a null result.
 */
using System;
using System.Collections.Generic;

namespace GestoreFramework
{
    public class ClsDecodificaMagicNumber : Cls_Base
    {
        /// <summary>
        /// Combined with each method name by GetChiamante to label reported errors.
        /// </summary>
        private const string NomeClasse = "ClsDecodificaMagicNumber";
        private int _Id;
        private string _Tipo;
        private string _MagicNumberHex;
        private string _MagicNumberIso;
        private int _lunghezza;



        #region Proprietà
        public int Id
        {
            get { return _Id; }
            set { _Id = value; }
        }


        public string Tipo
        {
            get { return _Tipo; }
            set { _Tipo = value; }
        }


        public string MagicNumberHex
        {
            get { return _MagicNumberHex; }
            set { _MagicNumberHex = value; }
        }


        public string MagicNumberIso
        {
            get { return _MagicNumberIso; }
            set { _MagicNumberIso = value; }
        }


        public int lunghezza
        {
            get { return _lunghezza; }
            set { _lunghezza = value; }
        }

        #endregion

        #region Costruttori
        public ClsDecodificaMagicNumber()
        {
        }

        /// <summary>
        /// Stores the sender through Cls_Base. The static readers below do not use it and report
        /// errors with a null sender instead.
        /// </summary>
        public ClsDecodificaMagicNumber(object senderPerGestore) : base(senderPerGestore) { }

        #endregion

        #region Metodi per gestione base dati

        #region Recupero modello per DB

        /// <summary>
        /// Recupera il record in formato DB.DecodificaMagicNumber
        /// </summary>
        private DB.DecodificaMagicNumber ValorizzaRecord()
        {
            // Copies all five properties one to one, Id included, into a new record on each call.
            DB.DecodificaMagicNumber cdb = new DB.DecodificaMagicNumber()
            {
                Id=Id,
                Tipo = Tipo,
                MagicNumberHex = MagicNumberHex,
                MagicNumberIso = MagicNumberIso,
                lunghezza = lunghezza
            };
            return cdb;
        }
        #endregion

        #region Recupero modello dal DB

        /// <summary>
        /// Id and lunghezza are read through .Value, so a DB record where either one is empty
        /// throws here. The calling read method catches that, reports it and returns null for the
        /// whole call. This holds even in the collection readers, where one such row discards every
        /// other row.
        /// </summary>
        private static ClsDecodificaMagicNumber ValorizzaClasseByDB(DB.DecodificaMagicNumber objDb)
        {
            return new ClsDecodificaMagicNumber()
            {
                 Id = objDb.Id.Value,
                Tipo = objDb.Tipo,
                MagicNumberHex = objDb.MagicNumberHex,
                MagicNumberIso = objDb.MagicNumberIso,
                lunghezza = objDb.lunghezza.Value
            };
        }


        #endregion

        #region Read

        /// <summary>
        /// Returns null both when the data layer finds no row for codice and after a reported
        /// exception.
        /// </summary>
        public static ClsDecodificaMagicNumber GetByPk(int codice)
        {
            string NomeMetodo = "GetByPk";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                DB.DecodificaMagicNumber cdb = DB.DecodificaMagicNumber.GetByPk(codice);
                if (cdb != null)
                {
                    return ValorizzaClasseByDB(cdb);
                }
                else
                {
                    return null;
                }
            }
            catch (Exception err)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, Chiamante, err.ToString(), Utility.ClsStrutture.enumTipoErrore.Errore);
                return null;
            }
        }

        /// <summary>
        /// A null collection from the data layer gives an empty result. Null is returned only after
        /// an exception, such as one raised for a row whose Id or lunghezza is empty.
        /// </summary>
        public static ClsDecodificaMagicNumber_Collection GetAllCollection()
        {
            string NomeMetodo = "GetAllCollection";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                DB.DecodificaMagicNumber_Collection cdbColl = DB.DecodificaMagicNumber.GetAllCollection();
                ClsDecodificaMagicNumber_Collection coll = new ClsDecodificaMagicNumber_Collection();
                if (cdbColl != null)
                {
                    foreach (DB.DecodificaMagicNumber cdb in cdbColl)
                    {
                        ClsDecodificaMagicNumber cBusiness = ValorizzaClasseByDB(cdb);
                        coll.Add(cBusiness);
                    }
                }
                return coll;
            }
            catch (Exception err)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, Chiamante, err.ToString(), Utility.ClsStrutture.enumTipoErrore.Errore);
                return null;
            }
        }

        /// <summary>
        /// par_Tipo is typed object and handed to the data layer unchanged, so the types it accepts
        /// are decided there. Results are converted as in GetAllCollection, with the same null and
        /// empty outcomes.
        /// </summary>
        public static ClsDecodificaMagicNumber_Collection GetByTipo( object par_Tipo)
        {
            string NomeMetodo = "GetAllCollection";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                DB.DecodificaMagicNumber_Collection cdbColl = DB.DecodificaMagicNumber.GetByTipo(par_Tipo);
                ClsDecodificaMagicNumber_Collection coll = new ClsDecodificaMagicNumber_Collection();
                if (cdbColl != null)
                {
                    foreach (DB.DecodificaMagicNumber cdb in cdbColl)
                    {
                        ClsDecodificaMagicNumber cBusiness = ValorizzaClasseByDB(cdb);
                        coll.Add(cBusiness);
                    }
                }
                return coll;
            }
            catch (Exception err)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, Chiamante, err.ToString(), Utility.ClsStrutture.enumTipoErrore.Errore);
                return null;
            }
        }

        #endregion




        #endregion

    }

    #region Collection
    /// <summary>
    /// List of converted records plus a TotaleRighePerPaginazione value kept separate from Count.
    /// The readers in this file leave it at 0.
    /// </summary>
    [Serializable]
    public class ClsDecodificaMagicNumber_Collection : List<ClsDecodificaMagicNumber>
    {
        private int _totaleRighePerPaginazione;

        public ClsDecodificaMagicNumber_Collection()
        {
        }
        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }
    #endregion
}
