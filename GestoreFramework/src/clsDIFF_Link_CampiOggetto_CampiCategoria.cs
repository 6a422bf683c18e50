/*
 * Business-side form of a link between a field of a business object and a numbered field of a
 * category, read from and written to DB.DIFF_Link_CampiOggetto_CampiCategoria. Reading goes
 * through GetByAziendaBusCodOggetto. It queries the DB layer, filters by Registro in memory,
 * copies each row and adds a description looked up in DB.StrutturaProspettive. GetCorpoDB feeds it
 * from a DB.BUS_Link_CampiOggetto_CampiCategoria record. Insert, Update and Delete each build a
 * new DB record from the current properties through one private mapper and delegate to it, while
 * ValidaDatiMessaggio checks required fields in a fixed order and ValidaDati turns its result into
 * a reported error.
 */
using System;
using System.Collections.Generic;
using Utility;
using GestoreMessaggi;

namespace GestoreFramework
{
    public class clsDIFF_Link_CampiOggetto_CampiCategoria : Cls_Base
    {
        public enum FieldExp { AziendaBusiness, CodOggetto, TipologiaOggetto, CodCategoria, Serie, Registro, CodiceCampoBed, NomeCampoBus }

        private const string NomeClasse = "clsDIFF_Link_CampiOggetto_CampiCategoria.cs";
        private static Object senderStatico;
        private bool _IsNew;

        public clsDIFF_Link_CampiOggetto_CampiCategoria()
           : base()
        {
        }

        public clsDIFF_Link_CampiOggetto_CampiCategoria(Object sender)
           : base(sender)
        {
        }

        public string AziendaBusiness { get; set; }

        public string CodOggetto { get; set; }

        public string TipologiaOggetto { get; set; }

        public int? CodCategoria { get; set; }

        public string NomeCampoBus { get; set; }

        /// <summary>
        /// The property is non-nullable, so an unset value reads as 0, and ValidaDatiMessaggio
        /// treats 0 as missing.
        /// </summary>
        public int CodiceCampoBed { get; set; }

        public string Serie { get; set; }

        public string Registro { get; set; }

        /// <summary>
        /// Filled only when reading, from DB.StrutturaProspettive. The mapper used for writes does
        /// not copy it.
        /// </summary>
        public string DescrCampoBed { get; set; }

        public bool IsNew
        {
            get { return _IsNew; }
            set { _IsNew = value; }
        }

        /// <summary>
        /// Nested list type returned by the read methods. TotaleRighePerPaginazione is a plain
        /// stored value and is not derived from Count.
        /// </summary>
        [Serializable]
        public class clsDIFF_Link_CampiOggetto_CampiCategoria_Collection :

            System.Collections.Generic.List<clsDIFF_Link_CampiOggetto_CampiCategoria>
        {
            int _totaleRighePerPaginazione;

            public clsDIFF_Link_CampiOggetto_CampiCategoria_Collection()
            {
            }

            public int TotaleRighePerPaginazione
            {
                get { return _totaleRighePerPaginazione; }
                set { _totaleRighePerPaginazione = value; }
            }
        }

        /// <summary>
        /// aziendaBusiness is typed Object and goes straight to the DB query, together with the
        /// object code, type, category and serie. Any exception, including one raised by a single
        /// row, discards the whole result and returns null after reporting it.
        /// </summary>
        public static clsDIFF_Link_CampiOggetto_CampiCategoria_Collection
            GetByAziendaBusCodOggetto(Object aziendaBusiness,
            string codOggetto, string tipologiaAggetto, int? codiceCategoria, string serie, string Registro)
        {
            string nomeMetodo = "GetByAziendaBusCodOggetto";
            string chiamante = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, nomeMetodo);
            try
            {
                DB.DIFF_Link_CampiOggetto_CampiCategoria_Collection Coll = DB.DIFF_Link_CampiOggetto_CampiCategoria.GetByAziendaBusCodOggetto(aziendaBusiness, codOggetto, tipologiaAggetto, codiceCategoria,serie);
                clsDIFF_Link_CampiOggetto_CampiCategoria_Collection CollNew =
                    new clsDIFF_Link_CampiOggetto_CampiCategoria_Collection();
                foreach (DB.DIFF_Link_CampiOggetto_CampiCategoria diffLinkCampiOggettoCampiCategoria in Coll)
                {
                    // Registro is not part of the DB query, so it is filtered here. A null
                    // Registro keeps every row, while "A" keeps only rows whose Registro equals
                    // "A".
                    if (Registro != null && diffLinkCampiOggettoCampiCategoria.Registro != Registro)
                        continue;
                    clsDIFF_Link_CampiOggetto_CampiCategoria clsDiffLinkCampiOggettoCampiCategoria =
                        new clsDIFF_Link_CampiOggetto_CampiCategoria();
                    // ToString turns the DB value into the string property. A null value here
                    // throws, and the whole call ends with null.
                    clsDiffLinkCampiOggettoCampiCategoria.AziendaBusiness =
                        diffLinkCampiOggettoCampiCategoria.AziendaBusiness.ToString();
                    clsDiffLinkCampiOggettoCampiCategoria.CodCategoria = diffLinkCampiOggettoCampiCategoria.CodCategoria;
                    clsDiffLinkCampiOggettoCampiCategoria.CodOggetto = diffLinkCampiOggettoCampiCategoria.CodOggetto;
                    clsDiffLinkCampiOggettoCampiCategoria.TipologiaOggetto =
                        diffLinkCampiOggettoCampiCategoria.TipologiaOggetto;
                    clsDiffLinkCampiOggettoCampiCategoria.Serie = diffLinkCampiOggettoCampiCategoria.Serie; ;
                    clsDiffLinkCampiOggettoCampiCategoria.NomeCampoBus = diffLinkCampiOggettoCampiCategoria.NomeCampoBus;
                    // .Value needs a stored field number: a row with a null CodiceCampoBed throws,
                    // and the method returns null.
                    clsDiffLinkCampiOggettoCampiCategoria.CodiceCampoBed =
                        diffLinkCampiOggettoCampiCategoria.CodiceCampoBed.Value;

                    // Runs one extra query per row, keyed by category and field number. If that
                    // lookup returns null, reading Descrizione throws and the whole call returns
                    // null.
                    clsDiffLinkCampiOggettoCampiCategoria.DescrCampoBed =
                       DB.StrutturaProspettive.GetByCodiceNumCampo(clsDiffLinkCampiOggettoCampiCategoria.CodCategoria, clsDiffLinkCampiOggettoCampiCategoria.CodiceCampoBed)
                           .Descrizione;
                    clsDiffLinkCampiOggettoCampiCategoria.Registro = diffLinkCampiOggettoCampiCategoria.Registro;
                    CollNew.Add(clsDiffLinkCampiOggettoCampiCategoria);
                }

                return CollNew;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, ex.ToString(),
                    ClsStrutture.enumTipoErrore.eccezione);
                return null;
            }
        }

        /// <summary>
        /// Reads the links that belong to a BUS link record, passing its TitoloForm as the
        /// object-type criterion.
        /// </summary>
        public static clsDIFF_Link_CampiOggetto_CampiCategoria_Collection
            GetCorpoDB(DB.BUS_Link_CampiOggetto_CampiCategoria t)
        {
            string nomeMetodo = "GetCorpoDB";
            string chiamante = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, nomeMetodo);
            try
            {
                return
                    GetByAziendaBusCodOggetto(t.AziendaBusiness, t.CodOggetto, t.TitoloForm, t.CodCategoria, t.Serie, t.Registro);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante,
                    ex.ToString(),
                    ClsStrutture.enumTipoErrore.eccezione);
                return null;
            }
        }

        /// <summary>
        /// The one place that turns the current properties into a DB record for Insert, Update and
        /// Delete. On an exception it reports the error and returns null. The calling method's next
        /// call then throws, and that method returns 0.
        /// </summary>
        private DB.DIFF_Link_CampiOggetto_CampiCategoria ValorizzaRecordLinkCampoCategoriaTabGestionaleGestitiByDB()
        {
            string nomeMetodo = "ValorizzaRecordLinkCampoCategoriaTabGestionaleGestitiByDB";
            string chiamante =
               GestoreFramework.Cls_Base.GetChiamante(NomeClasse, nomeMetodo);
            try
            {
                return new DB.DIFF_Link_CampiOggetto_CampiCategoria
                {
                    AziendaBusiness = this.AziendaBusiness,
                    CodCategoria = this.CodCategoria,
                    CodiceCampoBed = this.CodiceCampoBed,
                    CodOggetto = this.CodOggetto,
                    NomeCampoBus = this.NomeCampoBus,
                    TipologiaOggetto = this.TipologiaOggetto, 
                    Registro = this.Registro, 
                    Serie=this.Serie
                };
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante,
                    ex.ToString(), ClsStrutture.enumTipoErrore.eccezione);
                return null;
            }
        }

        /// <summary>
        /// Delete, Insert and Update each return the DB layer's result, or 0 when an exception is
        /// reported. None of them runs ValidaDati first.
        /// </summary>
        public int Delete()
        {
            string nomeMetodo = "Delete";
            string chiamante =
               GestoreFramework.Cls_Base.GetChiamante(NomeClasse, nomeMetodo);
            try
            {
                return ValorizzaRecordLinkCampoCategoriaTabGestionaleGestitiByDB().Delete();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante,
                    ex.ToString(), ClsStrutture.enumTipoErrore.eccezione);
                return 0;
            }
        }

        public int Insert()
        {
            string nomeMetodo = "Insert";
            string chiamante =
                GestoreFramework.Cls_Base.GetChiamante(NomeClasse, nomeMetodo);
            try
            {
                return ValorizzaRecordLinkCampoCategoriaTabGestionaleGestitiByDB().Insert();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante,
                    ex.ToString(), ClsStrutture.enumTipoErrore.eccezione);
                return 0;
            }
        }

        public int Update()
        {
            string nomeMetodo = "Update";
            string chiamante =
                GestoreFramework.Cls_Base.GetChiamante(NomeClasse, nomeMetodo);
            try
            {
                return ValorizzaRecordLinkCampoCategoriaTabGestionaleGestitiByDB().Update();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante,
                    ex.ToString(), ClsStrutture.enumTipoErrore.eccezione);
                return 0;
            }
        }

        /// <summary>
        /// An empty string from ValidaDatiMessaggio means valid. Anything else, exception text
        /// included, is reported as an eccezione and the method returns false.
        /// </summary>
        public bool ValidaDati(bool bTipoOggettoObbligatorio)
        {
            string nomeMetodo = "ValidaDati";
            string chiamante =
                     GestoreFramework.Cls_Base.GetChiamante(NomeClasse, nomeMetodo);
            string Messaggio = ValidaDatiMessaggio(bTipoOggettoObbligatorio);
            if (Messaggio == string.Empty)
                return true;
            
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante,
                        Messaggio,
                        ClsStrutture.enumTipoErrore.eccezione);
                return false;           
        }


        /// <summary>
        /// Stops at the first failing check and returns only its message. The order is: azienda,
        /// object code, object type (only when bTipoOggettoObbligatorio is true), category, field
        /// number, bus field name, serie, registro. For example, a filled azienda with an empty
        /// CodOggetto returns the object-code message without looking at later fields. An exception
        /// returns its text, which ValidaDati treats as a failure.
        /// </summary>
        public string ValidaDatiMessaggio(bool bTipoOggettoObbligatorio)
        {
            string nomeMetodo = "ValidaDati";
            string chiamante =
                     GestoreFramework.Cls_Base.GetChiamante(NomeClasse, nomeMetodo);
            string Messaggio = string.Empty;
            try
            {
                if (this.AziendaBusiness == null || AziendaBusiness == string.Empty)
                {
                    Messaggio = "Il nome azienda non può essere nullo.";
                    return Messaggio;
                }
                if (this.CodOggetto == null || CodOggetto == string.Empty)
                {
                    Messaggio += "codice oggetto non può essere nulla.";
                    return Messaggio;
                }
                if (bTipoOggettoObbligatorio == true)
                {
                    if (this.TipologiaOggetto == null || TipologiaOggetto == string.Empty)
                    {
                        Messaggio += "tipologia oggetto non può essere nullo.";
                        return Messaggio;
                    }
                }
                if (this.CodCategoria == null)
                {
                    Messaggio += "La categoria non può essere nulla.";
                    return Messaggio;
                }
                if (this.CodiceCampoBed == 0)
                {
                    Messaggio += "Il campo della categoria non può essere zero.";
                    return Messaggio;
                }
                if (this.NomeCampoBus == null || NomeCampoBus == string.Empty)
                {
                    Messaggio += "Il nome campo bus non può essere nullo.";
                    return Messaggio;
                }
                if (this.CodiceCampoBed == 0)
                {
                    Messaggio += "Il nome campo bus non può essere nullo.";
                    return Messaggio;
                }
                if (this.Serie == null || Serie == string.Empty)
                {
                    Messaggio += "Il nome campo serie non può essere nullo.";
                    return Messaggio;
                }
                if (this.Registro == null || Registro == string.Empty)
                {
                    Messaggio += "Il nome campo registro non può essere nullo.";
                    return Messaggio;
                }
                // Messaggio is still empty here, so appending it to itself leaves string.Empty,
                // the value ValidaDati reads as valid.
                Messaggio +=Messaggio;
                return Messaggio;
            }
            catch (Exception ex)
            {
                return ex.ToString();
            }
        }
    }
}
