/*
 * Mirrors a DB.tabcena record field by field in ClsTabcena, whose numeric fields are plain value
 * types rather than nullable ones. GetDB turns a DB record into an instance and replaces each
 * missing number with zero. ValorizzaRecordByDB builds a DB record back from the instance, and
 * GetByPk chains the DB lookup into GetDB. Conversion errors are reported through
 * ClsGestioneMessaggi.GeneraErrore and give null, while exceptions from the lookup itself reach
 * the caller.
 */
using System;
using System.Collections.Generic;
using GestoreMessaggi;
using DB;

namespace GestoreFramework
{
    public class ClsTabcena : Cls_Base
    {
        /// <summary>
        /// Public and static, so it is shared by all instances and threads. Whatever is assigned
        /// here becomes the sender for errors reported by the static GetDB.
        /// </summary>
        public static Object senderStatico;
        private const string NomeClasse = "ClsTabcena";

        /// <summary>
        /// Backing fields for the DB.tabcena columns. The short, int and decimal ones cannot hold
        /// null, so once a record is loaded an absent database value cannot be told apart from
        /// zero.
        /// </summary>
        private string _codditt;
        private short _tb_codcena;
        private string _tb_descena;
        private string _tb_nomresp;
        private string _tb_tipcena;
        private short _tb_codsett;
        private string _tb_tipripa;
        private int _tb_contoripa;
        private string _tb_origripa;
        private string _tb_artfam;
        private int _tb_mastroripa;
        private short _tb_coddivi;
        private decimal _tb_nteste;
        private decimal _tb_nmq;
        private decimal _tb_naltro;
        private int _tb_codstab;
        private string _tb_coddica;
        private string _tb_coddicv;
        private short _tb_codtcdc;

        public string codditt
        {
            get { return _codditt; }
            set { _codditt = value; }
        }

        public short tb_codcena
        {
            get { return _tb_codcena; }
            set { _tb_codcena = value; }
        }
        public string tb_descena
        {
            get { return _tb_descena; }
            set { _tb_descena = value; }
        }
        public string tb_nomresp
        {
            get { return _tb_nomresp; }
            set { _tb_nomresp = value; }
        }
        public string tb_tipcena
        {
            get { return _tb_tipcena; }
            set { _tb_tipcena = value; }
        }
        public short tb_codsett
        {
            get { return _tb_codsett; }
            set { _tb_codsett = value; }
        }
        public string tb_tipripa
        {
            get { return _tb_tipripa; }
            set { _tb_tipripa = value; }
        }
        public int tb_contoripa
        {
            get { return _tb_contoripa; }
            set { _tb_contoripa = value; }
        }
        public string tb_origripa
        {
            get { return _tb_origripa; }
            set { _tb_origripa = value; }
        }
        public string tb_artfam
        {
            get { return _tb_artfam; }
            set { _tb_artfam = value; }
        }
        public int tb_mastroripa
        {
            get { return _tb_mastroripa; }
            set { _tb_mastroripa = value; }
        }
        public short tb_coddivi
        {
            get { return _tb_coddivi; }
            set { _tb_coddivi = value; }
        }
        public decimal tb_nteste
        {
            get { return _tb_nteste; }
            set { _tb_nteste = value; }
        }
        public decimal tb_nmq
        {
            get { return _tb_nmq; }
            set { _tb_nmq = value; }
        }
        public decimal tb_naltro
        {
            get { return _tb_naltro; }
            set { _tb_naltro = value; }
        }
        public int tb_codstab
        {
            get { return _tb_codstab; }
            set { _tb_codstab = value; }
        }
        public string tb_coddica
        {
            get { return _tb_coddica; }
            set { _tb_coddica = value; }
        }
        public string tb_coddicv
        {
            get { return _tb_coddicv; }
            set { _tb_coddicv = value; }
        }
        public short tb_codtcdc
        {
            get { return _tb_codtcdc; }
            set { _tb_codtcdc = value; }
        }

        public ClsTabcena()
        { }

        public ClsTabcena(Object sender)
            : base(sender)
        { }

        /// <summary>
        /// A null record returns null without reporting anything, which is how GetByPk yields null
        /// for a missing key.
        /// </summary>
        public static ClsTabcena GetDB(DB.tabcena db)
        {
            string nomeMetodo = "GetDB";
            string nomeEccezione = Cls_Base.GetChiamante(ClsTabcena.NomeClasse, nomeMetodo);
            try
            {
                if (db == null)
                    return null;
                // GetValueOrDefault turns each null numeric column into 0 (0m for the decimals).
                // For example, a record with tb_codsett null gives an instance with tb_codsett 0.
                return new ClsTabcena
                {

                    codditt = db.codditt,
                    tb_codcena = db.tb_codcena.GetValueOrDefault(),
                    tb_descena = db.tb_descena,
                    tb_nomresp = db.tb_nomresp,
                    tb_tipcena = db.tb_tipcena,
                    tb_codsett = db.tb_codsett.GetValueOrDefault(),
                    tb_tipripa = db.tb_tipripa,
                    tb_contoripa = db.tb_contoripa.GetValueOrDefault(),
                    tb_origripa = db.tb_origripa,
                    tb_artfam = db.tb_artfam,
                    tb_mastroripa = db.tb_mastroripa.GetValueOrDefault(),
                    tb_coddivi = db.tb_coddivi.GetValueOrDefault(),
                    tb_nteste = db.tb_nteste.GetValueOrDefault(),
                    tb_nmq = db.tb_nmq.GetValueOrDefault(),
                    tb_naltro = db.tb_naltro.GetValueOrDefault(),
                    tb_codstab = db.tb_codstab.GetValueOrDefault(),
                    tb_coddica = db.tb_coddica,
                    tb_coddicv = db.tb_coddicv,
                    tb_codtcdc = db.tb_codtcdc.GetValueOrDefault()
                };
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, nomeEccezione, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Eccezione);
                return null;
            }
        }

        /// <summary>
        /// Copies every property into a new DB.tabcena. The record built here carries 0 wherever
        /// GetDB found null, because the instance cannot hold null for those fields.
        /// </summary>
        public DB.tabcena ValorizzaRecordByDB()
        {
            string nomeMetodo = "ValorizzaRecordByDB";
            string nomeEccezione = Cls_Base.GetChiamante(ClsTabcena.NomeClasse, nomeMetodo);
            try
            {
                return new DB.tabcena()
                {
                    codditt = codditt,
                    tb_codcena = tb_codcena,
                    tb_descena = tb_descena,
                    tb_nomresp = tb_nomresp,
                    tb_tipcena = tb_tipcena,
                    tb_codsett = tb_codsett,
                    tb_tipripa = tb_tipripa,
                    tb_contoripa = tb_contoripa,
                    tb_origripa = tb_origripa,
                    tb_artfam = tb_artfam,
                    tb_mastroripa = tb_mastroripa,
                    tb_coddivi = tb_coddivi,
                    tb_nteste = tb_nteste,
                    tb_nmq = tb_nmq,
                    tb_naltro = tb_naltro,
                    tb_codstab = tb_codstab,
                    tb_coddica = tb_coddica,
                    tb_coddicv = tb_coddicv,
                    tb_codtcdc = tb_codtcdc
                };
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeEccezione, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Eccezione);
                return null;
            }
        }


        /// <summary>
        /// Uses no instance state. Exceptions from DB.tabcena.GetByPk are rethrown unchanged, and a
        /// missing record comes back as null through GetDB.
        /// </summary>
        public ClsTabcena GetByPk(string _codditt, short tb_codcena, string idDb)
        {
            try
            {
               return GetDB(DB.tabcena.GetByPk(_codditt, tb_codcena,idDb));
               
            }
            catch (Exception)
            {
                throw;
            }
        }
       

    }

    /// <summary>
    /// Declared at namespace level rather than nested. It holds ClsTabcena items and a total-row
    /// figure that the list does not maintain itself.
    /// </summary>
    [global::System.Serializable]
    public class ClsTabcena_Collection : List<ClsTabcena>
    {
        private int _totaleRighePerPaginazione;

        public int TotaleRighePerPaginazione
        {
            get
            {
                return _totaleRighePerPaginazione;
            }
            set
            {
                _totaleRighePerPaginazione = value;
            }
        }
    }
}
