/*
 * Provides data access for a set of tables. Each table gets a collection type, a query type and an
 * empty validation type, and one table, XMLGest_MappaturaTagFiltri_Categorie, also gets a full
 * entity with reads and writes. Each _Query constructor gives the EntityQuery base a SELECT text
 * and a map from column names to SqlDbType. GetCollection and GetCollectionPaged pass the base
 * class's SqlCommand to the entity's static GetByDataReader, which returns the typed collection.
 * For the one entity shown, that reader opens its own connection, builds one object per row and
 * copies a page total from the first row. Save picks insert or update from IsNew.
 */
using System;
using System.Text.RegularExpressions;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Linq.Expressions;

using Utility;

namespace DB
{
    /// <summary>
    /// Has only a parameterless constructor, like every other _Validation type in this namespace.
    /// </summary>
    public class StrutturaProspettive_Validation
    {
        public StrutturaProspettive_Validation()
        {
        }
    }

    /// <summary>
    /// Serializable list of the rows read for StrutturaProspettive; beyond List it only carries a
    /// paging total.
    /// </summary>
    [Serializable()]
    public class StrutturaProspettive_Collection : List<StrutturaProspettive>
    {
        /// <summary>
        /// Not the same as Count: Count is the number of rows in this list, while this holds
        /// whatever total the loader assigns, and stays 0 when none is assigned.
        /// </summary>
        private int _totaleRighePerPaginazione;

        public StrutturaProspettive_Collection()
        {
        }

        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }

    /// <summary>
    /// Query over StrutturaProspettive whose SQL is built by the EntityQuery base from the texts
    /// and column map set in the constructor.
    /// </summary>
    public class StrutturaProspettive_Query : EntityQuery
    {
        public StrutturaProspettive_Query()
            : base()
        {
            // The table is wrapped in a derived table with the table's own name as alias, so the
            // full query reads from one named source.
            this.select = @"SELECT * FROM (SELECT * FROM StrutturaProspettive) AS StrutturaProspettive";
            // Same shape as select but limited to the first row; with no ORDER BY inside, which
            // row comes back is up to the server.
            this.selectTop1 = @"SELECT * FROM (SELECT Top 1 * FROM StrutturaProspettive) AS StrutturaProspettive";

            // Maps each column name to its SqlDbType; the base class receives this map through
            // ColumnCollectionSqldbtype.
            EntityQuery_ColumnSqlDbType c = new EntityQuery_ColumnSqlDbType();
            c.Add("CodScheda", SqlDbType.Int);
            c.Add("NumCampo", SqlDbType.Int);
            c.Add("Posizione", SqlDbType.Int);
            c.Add("CodTabella", SqlDbType.Int);
            c.Add("CodCampo", SqlDbType.Int);
            c.Add("CodGruppo", SqlDbType.Int);
            c.Add("Nome", SqlDbType.VarChar);
            c.Add("Tipo", SqlDbType.VarChar);
            // Lunghezza is the only SmallInt here; the other columns are Int or VarChar, so a
            // value passed for it must fit the SmallInt range of -32768 to 32767.
            c.Add("Lunghezza", SqlDbType.SmallInt);
            c.Add("ChiavePrimaria", SqlDbType.VarChar);
            c.Add("ValDefault", SqlDbType.VarChar);
            c.Add("CampoAggiuntivo", SqlDbType.VarChar);
            c.Add("Descrizione", SqlDbType.VarChar);
            c.Add("Univoco", SqlDbType.VarChar);
            c.Add("Obbligatorio", SqlDbType.VarChar);
            c.Add("Visibile", SqlDbType.VarChar);
            c.Add("CampoDiSistema", SqlDbType.VarChar);
            c.Add("Metadato", SqlDbType.VarChar);
            c.Add("NascondiAdUtente", SqlDbType.VarChar);
            // Must be assigned in the constructor so the map is in place before GetCollection or
            // GetCollectionPaged asks the base for a command.
            this.ColumnCollectionSqldbtype = c;
        }

        /// <summary>
        /// Runs the base class's unpaged command and materialises every row through
        /// StrutturaProspettive.GetByDataReader.
        /// </summary>
        public StrutturaProspettive_Collection GetCollection()
        {
            return StrutturaProspettive.GetByDataReader(this.GetSqlCommand());
        }

        /// <summary>
        /// numPagina may be null, dimPagina is the page size and ordineGriglia the ordering; all
        /// three go to the base class's GetSqlCommandPaged unchanged.
        /// </summary>
        public StrutturaProspettive_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
        {
            return StrutturaProspettive.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
        }
    }

    public class Tabelle_Validation
    {
        public Tabelle_Validation()
        {
        }
    }

    [Serializable()]
    public class Tabelle_Collection : List<Tabelle>
    {
        private int _totaleRighePerPaginazione;

        public Tabelle_Collection()
        {
        }

        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }

    /// <summary>
    /// Query over Tabelle, built the same way as the other _Query types; only the table name and
    /// column map differ.
    /// </summary>
    public class Tabelle_Query : EntityQuery
    {
        public Tabelle_Query()
            : base()
        {
            this.select = @"SELECT * FROM (SELECT * FROM Tabelle) AS Tabelle";
            this.selectTop1 = @"SELECT * FROM (SELECT Top 1 * FROM Tabelle) AS Tabelle";

            EntityQuery_ColumnSqlDbType c = new EntityQuery_ColumnSqlDbType();
            // Codice is the only Int column; every other Tabelle column is mapped as NVarChar,
            // unlike the VarChar columns of StrutturaProspettive.
            c.Add("Codice", SqlDbType.Int);
            c.Add("Descrizione", SqlDbType.NVarChar);
            c.Add("CaricamentoAutomaticoDatiInCategorie", SqlDbType.NVarChar);
            c.Add("Generale", SqlDbType.NVarChar);
            c.Add("Schedulazione", SqlDbType.NVarChar);
            c.Add("CodiceOggettoBus", SqlDbType.NVarChar);
            c.Add("IdentificativoAssociazioneMultipla", SqlDbType.NVarChar);
            this.ColumnCollectionSqldbtype = c;
        }

        /// <summary>
        /// Returns every row matched by the base command as a Tabelle_Collection.
        /// </summary>
        public Tabelle_Collection GetCollection()
        {
            return Tabelle.GetByDataReader(this.GetSqlCommand());
        }

        public Tabelle_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
        {
            return Tabelle.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
        }
    }

    public class TestataProspettiva_Validation
    {
        public TestataProspettiva_Validation()
        {
        }
    }

    [Serializable()]
    public class TestataProspettiva_Collection : List<TestataProspettiva>
    {
        private int _totaleRighePerPaginazione;

        public TestataProspettiva_Collection()
        {
        }

        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }

    /// <summary>
    /// Query over TestataProspettiva; CartellaCorrente, ProgressivoFile and
    /// NumeroMesiValiditaDocumenti are mapped as Int and the rest of the non-key columns as
    /// NVarChar.
    /// </summary>
    public class TestataProspettiva_Query : EntityQuery
    {
        public TestataProspettiva_Query()
            : base()
        {
            this.select = @"SELECT * FROM (SELECT * FROM TestataProspettiva) AS TestataProspettiva";
            this.selectTop1 = @"SELECT * FROM (SELECT Top 1 * FROM TestataProspettiva) AS TestataProspettiva";

            EntityQuery_ColumnSqlDbType c = new EntityQuery_ColumnSqlDbType();
            c.Add("Codice", SqlDbType.Int);
            c.Add("Descrizione", SqlDbType.NVarChar);
            c.Add("CartellaCorrente", SqlDbType.Int);
            c.Add("ProgressivoFile", SqlDbType.Int);
            c.Add("Versioning", SqlDbType.NVarChar);
            c.Add("TipoProtocollo", SqlDbType.NVarChar);
            c.Add("SerieProtocollo", SqlDbType.NVarChar);
            c.Add("AmmettiCambioProtocollo", SqlDbType.NVarChar);
            c.Add("NumeroMesiValiditaDocumenti", SqlDbType.Int);
            c.Add("DocumentiCriptati", SqlDbType.NVarChar);
            this.ColumnCollectionSqldbtype = c;
        }

        public TestataProspettiva_Collection GetCollection()
        {
            return TestataProspettiva.GetByDataReader(this.GetSqlCommand());
        }

        /// <summary>
        /// Paged read; the three arguments go unchanged to GetSqlCommandPaged.
        /// </summary>
        public TestataProspettiva_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
        {
            return TestataProspettiva.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
        }
    }

    public class TipiFileGestiti_Validation
    {
        public TipiFileGestiti_Validation()
        {
        }
    }

    [Serializable()]
    public class TipiFileGestiti_Collection : List<TipiFileGestiti>
    {
        private int _totaleRighePerPaginazione;

        public TipiFileGestiti_Collection()
        {
        }

        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }

    /// <summary>
    /// Query over TipiFileGestiti, the only table here whose columns are all VarChar.
    /// </summary>
    public class TipiFileGestiti_Query : EntityQuery
    {
        public TipiFileGestiti_Query()
            : base()
        {
            this.select = @"SELECT * FROM (SELECT * FROM TipiFileGestiti) AS TipiFileGestiti";
            this.selectTop1 = @"SELECT * FROM (SELECT Top 1 * FROM TipiFileGestiti) AS TipiFileGestiti";

            EntityQuery_ColumnSqlDbType c = new EntityQuery_ColumnSqlDbType();
            // CodGruppo is VarChar here although StrutturaProspettive maps a column of the same
            // name as Int, so the map of the table being queried decides the type.
            c.Add("CodGruppo", SqlDbType.VarChar);
            c.Add("Estensione", SqlDbType.VarChar);
            c.Add("Descrizione", SqlDbType.VarChar);
            this.ColumnCollectionSqldbtype = c;
        }

        public TipiFileGestiti_Collection GetCollection()
        {
            return TipiFileGestiti.GetByDataReader(this.GetSqlCommand());
        }

        public TipiFileGestiti_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
        {
            return TipiFileGestiti.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
        }
    }

    public class UtenteVisibilita_Validation
    {
        public UtenteVisibilita_Validation()
        {
        }
    }

    [Serializable()]
    public class UtenteVisibilita_Collection : List<UtenteVisibilita>
    {
        private int _totaleRighePerPaginazione;

        public UtenteVisibilita_Collection()
        {
        }

        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }

    /// <summary>
    /// Query over UtenteVisibilita, mixing Int, VarChar and SmallInt columns.
    /// </summary>
    public class UtenteVisibilita_Query : EntityQuery
    {
        public UtenteVisibilita_Query()
            : base()
        {
            this.select = @"SELECT * FROM (SELECT * FROM UtenteVisibilita) AS UtenteVisibilita";
            this.selectTop1 = @"SELECT * FROM (SELECT Top 1 * FROM UtenteVisibilita) AS UtenteVisibilita";

            EntityQuery_ColumnSqlDbType c = new EntityQuery_ColumnSqlDbType();
            c.Add("CodCategoria", SqlDbType.Int);
            c.Add("CodCampo", SqlDbType.Int);
            c.Add("CodUtente", SqlDbType.VarChar);
            c.Add("ValoreAttributo", SqlDbType.VarChar);
            c.Add("CodDitta", SqlDbType.VarChar);
            c.Add("Progressivo", SqlDbType.Int);
            c.Add("Lettura", SqlDbType.VarChar);
            c.Add("Scrittura", SqlDbType.VarChar);
            c.Add("CopiaFile", SqlDbType.VarChar);
            c.Add("CodGruppo", SqlDbType.VarChar);
            c.Add("Operatore", SqlDbType.VarChar);
            c.Add("ValoreAttributo2", SqlDbType.VarChar);
            // Ordinamento is SmallInt, so values must stay within -32768 to 32767.
            c.Add("Ordinamento", SqlDbType.SmallInt);
            this.ColumnCollectionSqldbtype = c;
        }

        public UtenteVisibilita_Collection GetCollection()
        {
            return UtenteVisibilita.GetByDataReader(this.GetSqlCommand());
        }

        public UtenteVisibilita_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
        {
            return UtenteVisibilita.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
        }
    }

    public class Utenti_Validation
    {
        public Utenti_Validation()
        {
        }
    }

    [Serializable()]
    public class Utenti_Collection : List<Utenti>
    {
        private int _totaleRighePerPaginazione;

        public Utenti_Collection()
        {
        }

        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }

    /// <summary>
    /// Query over Utenti; all columns are NVarChar except Converita (Int) and the two DateTime
    /// columns.
    /// </summary>
    public class Utenti_Query : EntityQuery
    {
        public Utenti_Query()
            : base()
        {
            this.select = @"SELECT * FROM (SELECT * FROM Utenti) AS Utenti";
            this.selectTop1 = @"SELECT * FROM (SELECT Top 1 * FROM Utenti) AS Utenti";

            EntityQuery_ColumnSqlDbType c = new EntityQuery_ColumnSqlDbType();
            c.Add("Login", SqlDbType.NVarChar);
            c.Add("Password", SqlDbType.NVarChar);
            c.Add("CartellaSorgente", SqlDbType.NVarChar);
            c.Add("CartellaScollegati", SqlDbType.NVarChar);
            c.Add("CartellaReindicizzati", SqlDbType.NVarChar);
            c.Add("CartellaModificati", SqlDbType.NVarChar);
            c.Add("AttivoWeb", SqlDbType.NVarChar);
            c.Add("Barcode_CartellaBase", SqlDbType.NVarChar);
            c.Add("Barcode_CartellaInputSpezzamento", SqlDbType.NVarChar);
            c.Add("Barcode_CartellaInputArchDiretta", SqlDbType.NVarChar);
            c.Add("CartellaEstratti", SqlDbType.NVarChar);
            c.Add("UtenteWindowOutlookAddin", SqlDbType.NVarChar);
            c.Add("idDittaOutlookAddin", SqlDbType.NVarChar);
            c.Add("note", SqlDbType.NVarChar);
            c.Add("email", SqlDbType.NVarChar);
            c.Add("Converita", SqlDbType.Int);
            // DataModificaPassword and DataUltimoLogin are the only DateTime entries in any map in
            // this namespace.
            c.Add("DataModificaPassword", SqlDbType.DateTime);
            c.Add("DataUltimoLogin", SqlDbType.DateTime);
            c.Add("Disattivo", SqlDbType.NVarChar);
            c.Add("ObbligoCambioPwd", SqlDbType.NVarChar);
            this.ColumnCollectionSqldbtype = c;
        }

        public Utenti_Collection GetCollection()
        {
            return Utenti.GetByDataReader(this.GetSqlCommand());
        }

        public Utenti_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
        {
            return Utenti.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
        }
    }

    public class XMLGest_LinkOggettiCategorie_Corpo_Validation
    {
        public XMLGest_LinkOggettiCategorie_Corpo_Validation()
        {
        }
    }

    [Serializable()]
    public class XMLGest_LinkOggettiCategorie_Corpo_Collection : List<XMLGest_LinkOggettiCategorie_Corpo>
    {
        private int _totaleRighePerPaginazione;

        public XMLGest_LinkOggettiCategorie_Corpo_Collection()
        {
        }

        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }

    /// <summary>
    /// Query over XMLGest_LinkOggettiCategorie_Corpo; the two Cod columns CodOggetto and
    /// CodTipoDocumento are VarChar, while CodCategoria and CodCampoCategoria are Int.
    /// </summary>
    public class XMLGest_LinkOggettiCategorie_Corpo_Query : EntityQuery
    {
        public XMLGest_LinkOggettiCategorie_Corpo_Query()
            : base()
        {
            this.select = @"SELECT * FROM (SELECT * FROM XMLGest_LinkOggettiCategorie_Corpo) AS XMLGest_LinkOggettiCategorie_Corpo";
            this.selectTop1 = @"SELECT * FROM (SELECT Top 1 * FROM XMLGest_LinkOggettiCategorie_Corpo) AS XMLGest_LinkOggettiCategorie_Corpo";

            EntityQuery_ColumnSqlDbType c = new EntityQuery_ColumnSqlDbType();
            c.Add("CodOggetto", SqlDbType.VarChar);
            c.Add("CodTipoDocumento", SqlDbType.VarChar);
            c.Add("CodCategoria", SqlDbType.Int);
            c.Add("CodCampoCategoria", SqlDbType.Int);
            c.Add("TagXml", SqlDbType.VarChar);
            this.ColumnCollectionSqldbtype = c;
        }

        public XMLGest_LinkOggettiCategorie_Corpo_Collection GetCollection()
        {
            return XMLGest_LinkOggettiCategorie_Corpo.GetByDataReader(this.GetSqlCommand());
        }

        public XMLGest_LinkOggettiCategorie_Corpo_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
        {
            return XMLGest_LinkOggettiCategorie_Corpo.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
        }
    }

    public class XMLGest_LinkOggettiCategorie_Testa_Validation
    {
        public XMLGest_LinkOggettiCategorie_Testa_Validation()
        {
        }
    }

    [Serializable()]
    public class XMLGest_LinkOggettiCategorie_Testa_Collection : List<XMLGest_LinkOggettiCategorie_Testa>
    {
        private int _totaleRighePerPaginazione;

        public XMLGest_LinkOggettiCategorie_Testa_Collection()
        {
        }

        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }

    /// <summary>
    /// Query over XMLGest_LinkOggettiCategorie_Testa, the same first three columns as the Corpo
    /// table plus ArchiviazioneAutomatica.
    /// </summary>
    public class XMLGest_LinkOggettiCategorie_Testa_Query : EntityQuery
    {
        public XMLGest_LinkOggettiCategorie_Testa_Query()
            : base()
        {
            this.select = @"SELECT * FROM (SELECT * FROM XMLGest_LinkOggettiCategorie_Testa) AS XMLGest_LinkOggettiCategorie_Testa";
            this.selectTop1 = @"SELECT * FROM (SELECT Top 1 * FROM XMLGest_LinkOggettiCategorie_Testa) AS XMLGest_LinkOggettiCategorie_Testa";

            EntityQuery_ColumnSqlDbType c = new EntityQuery_ColumnSqlDbType();
            c.Add("CodOggetto", SqlDbType.VarChar);
            c.Add("CodTipoDocumento", SqlDbType.VarChar);
            c.Add("CodCategoria", SqlDbType.Int);
            c.Add("ArchiviazioneAutomatica", SqlDbType.VarChar);
            this.ColumnCollectionSqldbtype = c;
        }

        public XMLGest_LinkOggettiCategorie_Testa_Collection GetCollection()
        {
            return XMLGest_LinkOggettiCategorie_Testa.GetByDataReader(this.GetSqlCommand());
        }

        public XMLGest_LinkOggettiCategorie_Testa_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
        {
            return XMLGest_LinkOggettiCategorie_Testa.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
        }
    }

    public class XMLGest_MappaturaTagFiltri_CampiCategorie_Validation
    {
        public XMLGest_MappaturaTagFiltri_CampiCategorie_Validation()
        {
        }
    }

    [Serializable()]
    public class XMLGest_MappaturaTagFiltri_CampiCategorie_Collection : List<XMLGest_MappaturaTagFiltri_CampiCategorie>
    {
        private int _totaleRighePerPaginazione;

        public XMLGest_MappaturaTagFiltri_CampiCategorie_Collection()
        {
        }

        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }

    /// <summary>
    /// Query over XMLGest_MappaturaTagFiltri_CampiCategorie, mapping a category and one of its
    /// fields to a TagXml value.
    /// </summary>
    public class XMLGest_MappaturaTagFiltri_CampiCategorie_Query : EntityQuery
    {
        public XMLGest_MappaturaTagFiltri_CampiCategorie_Query()
            : base()
        {
            this.select = @"SELECT * FROM (SELECT * FROM XMLGest_MappaturaTagFiltri_CampiCategorie) AS XMLGest_MappaturaTagFiltri_CampiCategorie";
            this.selectTop1 = @"SELECT * FROM (SELECT Top 1 * FROM XMLGest_MappaturaTagFiltri_CampiCategorie) AS XMLGest_MappaturaTagFiltri_CampiCategorie";

            EntityQuery_ColumnSqlDbType c = new EntityQuery_ColumnSqlDbType();
            c.Add("CodCategoria", SqlDbType.Int);
            c.Add("CodCampoCategoria", SqlDbType.Int);
            c.Add("TagXml", SqlDbType.VarChar);
            this.ColumnCollectionSqldbtype = c;
        }

        public XMLGest_MappaturaTagFiltri_CampiCategorie_Collection GetCollection()
        {
            return XMLGest_MappaturaTagFiltri_CampiCategorie.GetByDataReader(this.GetSqlCommand());
        }

        public XMLGest_MappaturaTagFiltri_CampiCategorie_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
        {
            return XMLGest_MappaturaTagFiltri_CampiCategorie.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
        }
    }

    public class XMLGest_MappaturaTagFiltri_Categorie_Validation
    {
        public XMLGest_MappaturaTagFiltri_Categorie_Validation()
        {
        }
    }

    /// <summary>
    /// Entity for one row of XMLGest_MappaturaTagFiltri_Categorie, whose only column, CodCategoria,
    /// is also the key used for lookup, update and delete.
    /// </summary>
    public class XMLGest_MappaturaTagFiltri_Categorie : EntityGeneric
    {
        /// <summary>
        /// Null stands for a missing value and is written to the database as DBNull.
        /// </summary>
        private int? _CodCategoria;
        /// <summary>
        /// True for objects built with new, false for objects read from the database; Save uses it
        /// to choose between INSERT and UPDATE.
        /// </summary>
        private bool _IsNew;

        #region Proprieta Entity

        public int? CodCategoria { get { return _CodCategoria; } set { _CodCategoria = value; } }
        /// <summary>
        /// Never throws: a null value is boxed to null and Convert.ToInt32 returns 0 for it, so
        /// null and 0 both give 0.
        /// </summary>
        public int NN_CodCategoria { get { try { return Convert.ToInt32(_CodCategoria); } catch { return 0; } } }

        #endregion

        public bool IsNew { get { return _IsNew; } set { _IsNew = value; } }

        /// <summary>
        /// A new object starts with IsNew true and CodCategoria null.
        /// </summary>
        public XMLGest_MappaturaTagFiltri_Categorie()
        {
            this._IsNew = true;
        }

        /// <summary>
        /// Reads the current reader row into a new object; the caller must have called Read and
        /// received true first.
        /// </summary>
        private static XMLGest_MappaturaTagFiltri_Categorie GetByReaderRow(SqlDataReader rd)
        {
            XMLGest_MappaturaTagFiltri_Categorie obj = new XMLGest_MappaturaTagFiltri_Categorie();
            // A DBNull column leaves CodCategoria null rather than failing the conversion.
            if (rd["CodCategoria"] != DBNull.Value) obj.CodCategoria = Convert.ToInt32(rd["CodCategoria"]);
            // Cleared because the row already exists, so a later Save runs UPDATE instead of
            // INSERT.
            obj.IsNew = false;
            return obj;
        }

        /// <summary>
        /// Checks an ORDER BY list before it is joined into SQL text, because the ordering cannot
        /// be passed as a parameter.
        /// </summary>
        private static string VerificaOrdinamento(string colsOrder)
        {
            // Accepts one or more comma-separated names made of word characters, dots and square
            // brackets, each optionally followed by ASC or DESC in any case. For example, "Nome
            // asc, [T].Codice DESC" passes, while a null value or text with a semicolon, quote or
            // parenthesis throws.
            if (colsOrder == null || !Regex.IsMatch(colsOrder,
                @"^\s*[\w\.\[\]]+(\s+(ASC|DESC))?\s*(,\s*[\w\.\[\]]+(\s+(ASC|DESC))?\s*)*$",
                RegexOptions.IgnoreCase))
                throw new ArgumentException("Ordinamento non valido", "ColsOrder");
            return colsOrder;
        }

        /// <summary>
        /// Reads every row with no ordering, so the order of the collection is up to the server.
        /// </summary>
        public static XMLGest_MappaturaTagFiltri_Categorie_Collection GetAllCollection()
        {
            return GetByDataReader(new SqlCommand("SELECT * FROM XMLGest_MappaturaTagFiltri_Categorie "));
        }

        /// <summary>
        /// Same as GetAllCollection with an ORDER BY taken from ColsOrder, which
        /// VerificaOrdinamento checks before the text is built.
        /// </summary>
        public static XMLGest_MappaturaTagFiltri_Categorie_Collection GetAllCollection_Ord(string ColsOrder)
        {
            return GetByDataReader(new SqlCommand("SELECT * FROM XMLGest_MappaturaTagFiltri_Categorie ORDER BY " + VerificaOrdinamento(ColsOrder) + " "));
        }

        /// <summary>
        /// Returns the rows as a DataTable from TnetSql instead of typed objects, so
        /// TotaleRighePerPaginazione does not apply.
        /// </summary>
        public static DataTable GetAllDatatable()
        {
            return TnetSql.ExecuteReader("SELECT * FROM XMLGest_MappaturaTagFiltri_Categorie");
        }

        /// <summary>
        /// Ordered DataTable variant; ColsOrder goes through the same check as
        /// GetAllCollection_Ord.
        /// </summary>
        public static DataTable GetAllDatatable_Ord(string ColsOrder)
        {
            return TnetSql.ExecuteReader("SELECT * FROM XMLGest_MappaturaTagFiltri_Categorie ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
        }

        /// <summary>
        /// Runs cmd on a new connection opened from TnetSql.ConnectionString and returns one object
        /// per row, or an empty collection with a total of 0 when no row comes back. cmd must not
        /// already be tied to another connection, because its Connection is replaced here.
        /// </summary>
        public static XMLGest_MappaturaTagFiltri_Categorie_Collection GetByDataReader(SqlCommand cmd)
        {
            XMLGest_MappaturaTagFiltri_Categorie_Collection coll = new XMLGest_MappaturaTagFiltri_Categorie_Collection();
            SqlConnection conn = new SqlConnection(TnetSql.ConnectionString);
            SqlDataReader rd = null;
            cmd.Connection = conn;
            conn.Open();
            // Marks the first row, which is the only row the paging total is read from.
            bool prima = true;
            try
            {
                rd = cmd.ExecuteReader();
                while (rd.Read())
                {
                    if (prima)
                    {
                        prima = false;
                        // Paged commands can return totaleRigheQuery on every row; reading it once
                        // is enough. A missing column or a value that is not a boxed int is
                        // ignored, and the total stays 0.
                        try { coll.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"]; }
                        catch { }
                    }
                    // Rows are added in the order the reader returns them.
                    coll.Add(GetByReaderRow(rd));
                }
            }
            catch (SqlException sqlEx)
            { throw new Exception(sqlEx.Message, sqlEx); }
            catch (Exception ex)
            { throw new Exception(ex.Message, ex); }
            finally
            {
                // The reader stays null when ExecuteReader fails, so it is checked before it is
                // closed; the connection is closed and disposed on every path.
                if (rd != null && !rd.IsClosed)
                    rd.Close();
                conn.Close();
                conn.Dispose();
            }

            // Errors from the reader are rethrown as plain Exception with the same message and the
            // original as InnerException, so callers catching SqlException will not see them
            // directly.
            return coll;
        }

        /// <summary>
        /// Looks up by key through the query type; with several matches the first one returned
        /// wins, and with none the result is null.
        /// </summary>
        public static XMLGest_MappaturaTagFiltri_Categorie GetByPk(object par_CodCategoria)
        {
            XMLGest_MappaturaTagFiltri_Categorie_Query objQuery = new XMLGest_MappaturaTagFiltri_Categorie_Query();
            // Columns.CodCategoria supplies the column name so it matches the key in the query's
            // column map.
            objQuery.AddWhereUguale(Columns.CodCategoria, par_CodCategoria);

            XMLGest_MappaturaTagFiltri_Categorie_Collection coll = objQuery.GetCollection();
            if (coll.Count > 0)
                return coll[0];
            else
                return null;
        }

        private void AddParameters(SqlCommand cmd)
        {
            SqlParameter parCodCategoria;
            if (!_CodCategoria.HasValue)
                parCodCategoria = new SqlParameter("@CodCategoria", DBNull.Value);
            else
                parCodCategoria = new SqlParameter("@CodCategoria", _CodCategoria);
            // The type is set explicitly so that a DBNull value still goes out as Int.
            parCodCategoria.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(parCodCategoria);
        }

        /// <summary>
        /// Builds the command without a connection, so the caller or TnetSql.ExecuteNonQuery
        /// supplies one; Verifica runs first.
        /// </summary>
        public SqlCommand GetInsertCommand()
        {
            Verifica();
            SqlCommand cmd = new SqlCommand();
            AddParameters(cmd);
            cmd.CommandText = "INSERT INTO XMLGest_MappaturaTagFiltri_Categorie" +
                "(CodCategoria) VALUES (@CodCategoria)";
            return cmd;
        }

        public int Insert()
        {
            // Returns the affected row count reported by TnetSql.ExecuteNonQuery and leaves IsNew
            // unchanged.
            return TnetSql.ExecuteNonQuery(GetInsertCommand());
        }

        public SqlCommand GetUpdateCommand()
        {
            Verifica();
            SqlCommand cmd = new SqlCommand();
            AddParameters(cmd);
            // Both the SET value and the WHERE key come from the one @CodCategoria parameter, so
            // the row is matched by the current value of CodCategoria.
            cmd.CommandText = "UPDATE XMLGest_MappaturaTagFiltri_Categorie SET " +
                "CodCategoria = @CodCategoria WHERE CodCategoria = @CodCategoria";
            return cmd;
        }

        public int Update()
        {
            // Returns the affected row count; 0 means no row had this CodCategoria.
            return TnetSql.ExecuteNonQuery(GetUpdateCommand());
        }

        /// <summary>
        /// Unlike insert and update, this command is built without calling Verifica; a null key is
        /// sent as DBNull.
        /// </summary>
        public SqlCommand GetDeleteCommand()
        {
            // forma: DELETE FROM Tabella where chiave = @chiave
            SqlCommand cmd = new SqlCommand();
            SqlParameter par;
            if (!_CodCategoria.HasValue)
                par = new SqlParameter("@CodCategoria", DBNull.Value);
            else
                par = new SqlParameter("@CodCategoria", _CodCategoria);
            par.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(par);
            // With a DBNull parameter, the equality test in the WHERE clause matches no row, so
            // nothing is deleted.
            cmd.CommandText = "DELETE XMLGest_MappaturaTagFiltri_Categorie WHERE CodCategoria = @CodCategoria";
            return cmd;
        }

        /// <summary>
        /// Returns the number of rows removed.
        /// </summary>
        public int Delete()
        {
            return TnetSql.ExecuteNonQuery(GetDeleteCommand());
        }

        /// <summary>
        /// Save does not change IsNew, so an object saved as new keeps choosing Insert on each
        /// later Save until IsNew is set to false.
        /// </summary>
        public void Save()
        {
            if (IsNew)
            {
                Insert();
            }
            else
            {
                Update();
            }
        }

        /// <summary>
        /// Same choice as Save, but returns the command without running it, so the caller can give
        /// it a connection or transaction.
        /// </summary>
        public SqlCommand GetSaveCommand()
        {
            if (IsNew)
            {
                return GetInsertCommand();
            }
            else
            {
                return GetUpdateCommand();
            }
        }

        /// <summary>
        /// Runs before the insert and update commands are built and holds no checks, so any value,
        /// including null, reaches the command.
        /// </summary>
        private void Verifica()
        {
        }

        /// <summary>
        /// Returns -1 for any column name passed in.
        /// </summary>
        public static int GetLength(string campo)
        {
            return -1;
        }

        /// <summary>
        /// Column-name constants for building filters such as the one in GetByPk.
        /// </summary>
        public struct Columns
        {
            public const string CodCategoria = "CodCategoria";
        }
    }

    /// <summary>
    /// Serializable result list for this entity, filled by GetByDataReader.
    /// </summary>
    [Serializable()]
    public class XMLGest_MappaturaTagFiltri_Categorie_Collection : List<XMLGest_MappaturaTagFiltri_Categorie>
    {
        /// <summary>
        /// Set only from the first row's totaleRigheQuery column; 0 when that column is absent.
        /// </summary>
        private int _totaleRighePerPaginazione;

        public XMLGest_MappaturaTagFiltri_Categorie_Collection()
        {
        }

        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }

    /// <summary>
    /// Query type whose GetCollection and GetCollectionPaged feed the base command into the
    /// entity's GetByDataReader shown above.
    /// </summary>
    public class XMLGest_MappaturaTagFiltri_Categorie_Query : EntityQuery
    {
        public XMLGest_MappaturaTagFiltri_Categorie_Query()
            : base()
        {
            // Same derived-table form as the other tables, over the single CodCategoria column.
            this.select = @"SELECT * FROM (SELECT * FROM XMLGest_MappaturaTagFiltri_Categorie) AS XMLGest_MappaturaTagFiltri_Categorie";
            this.selectTop1 = @"SELECT * FROM (SELECT Top 1 * FROM XMLGest_MappaturaTagFiltri_Categorie) AS XMLGest_MappaturaTagFiltri_Categorie";

            EntityQuery_ColumnSqlDbType c = new EntityQuery_ColumnSqlDbType();
            // CodCategoria is Int, matching the SqlDbType that AddParameters and GetDeleteCommand
            // set.
            c.Add("CodCategoria", SqlDbType.Int);
            this.ColumnCollectionSqldbtype = c;
        }

        /// <summary>
        /// Used by GetByPk; returns all matched rows, with TotaleRighePerPaginazione left at 0
        /// unless the command returns totaleRigheQuery.
        /// </summary>
        public XMLGest_MappaturaTagFiltri_Categorie_Collection GetCollection()
        {
            return XMLGest_MappaturaTagFiltri_Categorie.GetByDataReader(this.GetSqlCommand());
        }

        /// <summary>
        /// Paged read; the total for the whole query is copied from the first row into the
        /// collection when the paged command returns it.
        /// </summary>
        public XMLGest_MappaturaTagFiltri_Categorie_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
        {
            return XMLGest_MappaturaTagFiltri_Categorie.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
        }
    }

    /// <summary>
    /// Empty like the other _Validation types, with only a parameterless constructor.
    /// </summary>
    public class XMLGest_Oggetti_Validation
    {
        public XMLGest_Oggetti_Validation()
        {
        }
    }
}
