/*
 * Represents a table header (code, description and its setting strings) and loads it from
 * DB.Tabelle. GetByNome, GetByPk and GetAllCollection fetch rows and turn each one into a new
 * instance through GetTestataDB. The single-row lookups return null when nothing matches or after
 * reporting an exception through ClsGestioneMessaggi with the shared senderStatico. Selected is
 * never read from the database and starts as true on every new instance.
 */
using System;

using Utility;
using GestoreMessaggi;
using GestoreFramework;
using enumErrori = Utility.clsErrori.enumTipoErrore;
using enumTipoErrore = Utility.ClsStrutture.enumTipoErrore;

namespace GestoreFramework
{
    public class TestaTabellaBase : Cls_Base
    {
        private const string NomeClasse = "TestaTabellaBase";
        /// <summary>
        /// Static and shared by all instances; every static method here passes it to GeneraErrore
        /// as the sender.
        /// </summary>
        public static object senderStatico;
        private int? codice;
        private string descrizione;
        private string caricamentoAutomaticoDatiInCategorie;
        private string generale;
        private string schedulazione;
        string _CodiceOggettoBus;
        string _IdentificativoAssociazioneMultipla;
        /// <summary>
        /// Defaults to true and GetTestataDB never sets it, so freshly loaded headers all start
        /// selected.
        /// </summary>
        bool _Selected = true;



        public TestaTabellaBase() { }
        public TestaTabellaBase(object sender) : base(sender) { }

        public int? Codice
        {
            get { return codice; }
            set { codice = value; }
        }

        public string Descrizione
        {
            get { return descrizione; }
            set { descrizione = value; }
        }

        public string CaricamentoAutomaticoDatiInCategorie
        {
            get { return caricamentoAutomaticoDatiInCategorie; }
            set { caricamentoAutomaticoDatiInCategorie = value; }
        }

        public string Generale
        {
            get { return generale; }
            set { generale = value; }
        }

        public string Schedulazione
        {
            get { return schedulazione; }
            set { schedulazione = value; }
        }

        public bool Selected { get => _Selected; set => _Selected = value; }        
        public string CodiceOggettoBus { get => _CodiceOggettoBus; set => _CodiceOggettoBus = value; }
        public string IdentificativoAssociazioneMultipla { get => _IdentificativoAssociazioneMultipla; set => _IdentificativoAssociazioneMultipla = value; }

        /// <summary>
        /// Searches by description through DB.Tabelle.GetByDescrizione. When nothing matches, it
        /// raises ERR_STD_NON_TROVATO with Ignora severity and the searched name, then returns
        /// null. An exception is reported as Errore and also gives null.
        /// </summary>
        public static TestaTabellaBase GetByNome(
        object par_Nome)
        {
            string nomeMetodo = "GetByNome";
            string nomeFunzione = GetChiamante(NomeClasse, nomeMetodo);

            try
            {
                DB.Tabelle tabellaDB = DB.Tabelle.GetByDescrizione(par_Nome);
                if (tabellaDB == null)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderStatico, nomeFunzione, enumErrori.ERR_STD_NON_TROVATO, enumTipoErrore.Ignora, par_Nome.ToString());
                    return null;
                }
                return  GetTestataDB(tabellaDB);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, nomeFunzione, ex.ToString(), enumTipoErrore.Errore);
                return null;
            }
        }

        /// <summary>
        /// Unlike GetByNome, a missing row returns null without raising any message.
        /// </summary>
        public static TestaTabellaBase GetByPk(
            object par_Codice)
        {
            string nomeMetodo = "GetByPk";
            string nomeFunzione = GetChiamante(NomeClasse, nomeMetodo);

            try
            {
                DB.Tabelle tabellaDB = DB.Tabelle.GetByPk(par_Codice);

                if (tabellaDB == null)
                    {
                    return null;
                    }

                    return GetTestataDB(tabellaDB);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, nomeFunzione, ex.ToString(), enumTipoErrore.Errore);
                return null;
            }
        }


        /// <summary>
        /// Public mapper that copies each header column from a DB row; a null row throws inside the
        /// try, is reported as Errore and yields null.
        /// </summary>
        public static TestaTabellaBase GetTestataDB(DB.Tabelle t)
        {
            string nomeMetodo = "GetTestataDB";
            string nomeFunzione = GetChiamante(NomeClasse, nomeMetodo);

            try
            {
                return new TestaTabellaBase()
                {
                    Codice = t.Codice,
                    Descrizione = t.Descrizione,
                    Generale = t.Generale,
                    CaricamentoAutomaticoDatiInCategorie = t.CaricamentoAutomaticoDatiInCategorie,
                    CodiceOggettoBus = t.CodiceOggettoBus,
                    Schedulazione = t.Schedulazione,
                    IdentificativoAssociazioneMultipla = t.IdentificativoAssociazioneMultipla
                };
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, nomeFunzione, ex.ToString(), enumTipoErrore.Errore);
                return null;
            }
        }


        /// <summary>
        /// Has no try block, so an exception from DB.Tabelle.GetAllCollection reaches the caller. A
        /// row that GetTestataDB fails to map is added as a null element, so Count equals the
        /// number of DB rows, and TotaleRighePerPaginazione is left at 0.
        /// </summary>
        public static TestaTabellaBase_Collection GetAllCollection()
        {
            string nomeMetodo = "GetAllCollection";
            string nomeFunzione = GetChiamante(NomeClasse, nomeMetodo);

            DB.Tabelle_Collection tabelledbC = DB.Tabelle.GetAllCollection();
            TestaTabellaBase_Collection tabelleBFC = new TestaTabellaBase_Collection();
            foreach (var tb in tabelledbC)
            {
                tabelleBFC.Add(GetTestataDB(tb));
            }
            return tabelleBFC;
        }
        
    }
}
