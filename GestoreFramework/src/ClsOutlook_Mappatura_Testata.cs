/*
 * Maps between the business object pairing a category code with an e-mail type and a
 * manual-archiving default flag, and its DB.Outlook_Mappatura_Testata record. ValorizzaRecord
 * turns the object into a record for writes and stores the flag as 'S' or 'N'. ValorizzaClasseByDB
 * turns a fetched record back into an object, decodes the flag and looks up the category's name
 * through ClsCategoria. Insert and Delete return their outcome through an error string instead of
 * reporting it, while Update and the static readers report exceptions through GestoreMessaggi and
 * return -1 or null.
 */
using System;

namespace GestoreFramework
{
    //Classi Mappatura Testata DIzionario Dati
    public class ClsOutlook_Mappatura_Testata : Cls_Base
    {
        #region membri privati

        private int _Codicecategoria;
        /// <summary>
        /// Never written to the record; it is filled only when reading, from the category name
        /// lookup.
        /// </summary>
        private string _Descrizione;
        private string _TipoEmail;
        /// <summary>
        /// Stored in the record as 'S' for true and 'N' for false.
        /// </summary>
        private bool _DefaultArchiviazioneManuale;
        const string NomeClasse = "ClsOutlook_Mappatura_Testata";

        #endregion

        #region membri pubblici

        public int Codicecategoria
        {
            set { _Codicecategoria = value; }
            get { return _Codicecategoria; }
        }

        public string TipoEmail
        {
            set { _TipoEmail = value; }
            get { return _TipoEmail; }
        }

        public bool DefaultArchiviazioneManuale
        {
            set { _DefaultArchiviazioneManuale = value; }
            get { return _DefaultArchiviazioneManuale; }
        }

        public string Descrizione
        {
            set { _Descrizione = value; }
            get { return _Descrizione; }
        }

        #endregion

        #region costruttore

        public ClsOutlook_Mappatura_Testata()
        {
        }
        public ClsOutlook_Mappatura_Testata(object senderPerGestore)
            : base(senderPerGestore)
        {
        }



        #endregion

        #region metodi privati

        /// <summary>
        /// Copies only the code, the e-mail type and the flag, with true becoming 'S' and false
        /// 'N'. Descrizione is left out because it is derived.
        /// </summary>
        private DB.Outlook_Mappatura_Testata ValorizzaRecord()
        {
            return new DB.Outlook_Mappatura_Testata()
            {
                Codicecategoria=Codicecategoria,
                TipoEmail = TipoEmail,
                DefaultArchiviazioneManuale = DefaultArchiviazioneManuale  ? "S" : "N",
            };
        }

        /// <summary>
        /// Only an exact 'S' decodes to true; 'N', null, lower-case 's' or any other text give
        /// false. Each converted object costs one extra category lookup for Descrizione, so a list
        /// of n records makes n lookups.
        /// </summary>
        private static ClsOutlook_Mappatura_Testata ValorizzaClasseByDB(DB.Outlook_Mappatura_Testata objDb)
        {

            ClsOutlook_Mappatura_Testata r = new ClsOutlook_Mappatura_Testata();
            r.Codicecategoria = objDb.Codicecategoria.Value;
            r.TipoEmail= objDb.TipoEmail;
            r.DefaultArchiviazioneManuale = objDb.DefaultArchiviazioneManuale=="S"?true:false;

            if (objDb.Codicecategoria.HasValue)
            {
                r.Descrizione = ClsCategoria.TrovaNomeCategoria(r.Codicecategoria);
            }
            return r;
        }

        #endregion

        #region metodi pubblici

        public bool Insert(out string err)
        {
            const string NomeFunzione = "Insert";
            GestoreFramework.Cls_Base.GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                err = "";
                DB.Outlook_Mappatura_Testata record = ValorizzaRecord();

                // The category code and e-mail type together form the key. The same category may
                // appear under several types, but a repeated pair is refused with a message in
                // err.
                var x = DB.Outlook_Mappatura_Testata.GetByPk(record.Codicecategoria, record.TipoEmail);

                if (x != null)
                {
                    err = "Inserimento non possibile. Categoria già inserita.";
                    return false;
                }


                // The record's Insert result is not checked; reaching this line counts as success.
                record.Insert();
                return true;
            }
            catch (Exception ex)
            {
                // The full exception text goes into err for the caller to show; nothing is
                // reported through GestoreMessaggi here.
                err = "Inserimento non effettuato. Err: '" + ex.ToString() + "'";
                return false;
            }
        }

        public int Update()
        {
            const string NomeFunzione = "Update";
            string DescrizioneChiamate = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                DB.Outlook_Mappatura_Testata record = ValorizzaRecord();

                // Returns the record's Update result, or -1 after reporting a caught exception.
                return record.Update();
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, DescrizioneChiamate, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Bloccante);
                return -1;
            }
        }

        public bool Delete(out string err)
        {
            const string NomeFunzione = "Delete";
            GestoreFramework.Cls_Base.GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                err = "";
                DB.Outlook_Mappatura_Testata record = ValorizzaRecord();
                // Calls DeleteAll on a record built from this object. As with Insert, any call
                // that does not throw counts as success.
                record.DeleteAll();
                return true;
            }
            catch (Exception ex)
            {
                err = "Cancellazione non effettuata. Err: '" + ex.ToString() + "'";
                return false;
            }
        }

        public static ClsOutlook_Mappatura_Testata GetByPk(int codice, string Tipo)
        {
            const string NomeFunzione = "GetByPk";
            string DescrizioneChiamate = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                DB.Outlook_Mappatura_Testata objDb = DB.Outlook_Mappatura_Testata.GetByPk(codice, Tipo);
                if (objDb != null)
                {
                    return ValorizzaClasseByDB(objDb);
                }
                else
                {
                    return null;
                }

            }
            catch (Exception ex)
            {
                // Static methods have no instance sender, so null is passed as the sender.
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, DescrizioneChiamate, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Bloccante);
                return null;
            }
        }

        public static ClsOutlook_Mappatura_Testata_Collection GetAllCollection()
        {
            const string NomeFunzione = "GetAllCollection";
            string DescrizioneChiamate = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                // Sorted by the TipoEmail column. An exception here yields null rather than a
                // partial list, so callers must check for null.
                DB.Outlook_Mappatura_Testata_Collection listaDB = DB.Outlook_Mappatura_Testata.GetAllCollection_Ord("TipoEmail");
                ClsOutlook_Mappatura_Testata_Collection listaClasse = new ClsOutlook_Mappatura_Testata_Collection();
                if (listaDB != null)
                {
                    foreach (DB.Outlook_Mappatura_Testata objDb in listaDB)
                    {
                        listaClasse.Add(ValorizzaClasseByDB(objDb));
                    }
                }

                return listaClasse;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, DescrizioneChiamate, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Bloccante);
                return null;
            }
        }

        public static ClsOutlook_Mappatura_Testata_Collection GetByCategoria(int codice)
        {
            const string NomeFunzione = "GetAllCollection";
            string DescrizioneChiamate = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                // Returns one object per record the lookup finds for the category code, and an
                // empty list when there are none.
                DB.Outlook_Mappatura_Testata_Collection listaDB = DB.Outlook_Mappatura_Testata.GetByCategoria(codice);
                ClsOutlook_Mappatura_Testata_Collection listaClasse = new ClsOutlook_Mappatura_Testata_Collection();
                if (listaDB != null)
                {
                    foreach(DB.Outlook_Mappatura_Testata objDb in listaDB)
                    {
                        listaClasse.Add(ValorizzaClasseByDB(objDb));
                    }                    
                }

                return listaClasse;

            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, DescrizioneChiamate, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Bloccante);
                return null;
            }
        }

        public static int? GetCategoriaDefaultByTipo(string Tipo)
        {
            const string NomeFunzione = "GetByPk";
            string DescrizioneChiamate = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                // If several records come back as default for the type, only the first is used.
                // Null means either no default or a caught failure.
                DB.Outlook_Mappatura_Testata_Collection objDb = DB.Outlook_Mappatura_Testata.GetDefaultByTipo(Tipo);
                if (objDb != null && objDb.Count > 0)
                {
                    return ValorizzaClasseByDB(objDb[0]).Codicecategoria;
                }
                else
                {
                    return null;
                }

            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, DescrizioneChiamate, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Bloccante);
                return null;
            }
        }

        #endregion
    }

    [Serializable()]
    public class ClsOutlook_Mappatura_Testata_Collection : System.Collections.Generic.List<ClsOutlook_Mappatura_Testata>
    {
        #region variabili membro

        /// <summary>
        /// Not set by any loader in this file, so it stays 0 unless a caller assigns it.
        /// </summary>
        private int _totaleRighePerPaginazione;

        #endregion

        #region costruttore

        public ClsOutlook_Mappatura_Testata_Collection() { }
        #endregion

        #region accessori di tipo Set/Get

        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }



        #endregion
    }


}
