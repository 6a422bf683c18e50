/*
 * Maps rows of the AS_TipiDocumento_Corpo table, keyed by the pair CodTipoDocumento and CodCampo,
 * to AS_TipiDocumento_Corpo objects, and writes objects back with parameterized INSERT, UPDATE and
 * DELETE commands. Typed reads go through GetByDataReader, which opens its own connection and
 * builds one object per row with GetByReaderRow. The DataTable reads and the write commands run
 * through the TnetSql helpers instead. The IsNew flag is true after the constructor and false
 * after loading, and it decides whether Save and GetSaveCommand insert or update. Verifica applies
 * the string length limits that GetLength also reports, and it runs before any INSERT or UPDATE
 * command is built. Three static lookups join this table with AS_CampiCategorie and
 * StrutturaProspettive and return dictionaries keyed by category field code.
 */
using System.Data;
using System.Linq;

namespace DB
{
	/// <summary>
	/// Summary description for AS_TipiDocumento_Corpo.
	/// </summary>
        public class AS_TipiDocumento_Corpo : EntityGeneric
	{
        // Fields

                   /// <summary>
        /// CodTipoDocumento
        /// </summary>
                private System.Nullable<int> _CodTipoDocumento;
                   /// <summary>
        /// CodTipoDocumento can be null (not value type)
        /// </summary>
                public System.Nullable<int> CodTipoDocumento
                {
                        // First of the two key columns. GetByPk, GetByCodice, the UPDATE and
                        // DELETE WHERE clauses and the three lookups all filter on it. The
                        // constructor leaves it null, and AddParameters sends a null value as
                        // DBNull.Value.
                        get
                        {
                                return this._CodTipoDocumento; 
                        }
                        set
                        {
                                this._CodTipoDocumento = value;
                        }
                }


        /// <summary>
        /// CodCampo
        /// </summary>
                private System.Nullable<int> _CodCampo;
                   /// <summary>
        /// CodCampo can be null (not value type)
        /// </summary>
                public System.Nullable<int> CodCampo
                {
                        // Second key column, also left null by the constructor. It appears only in
                        // the WHERE clause of the UPDATE, so Update never writes a new value for
                        // it. Changing it on a loaded object changes which row the UPDATE or
                        // DELETE targets.
                        get
                        {
                                return this._CodCampo; 
                        }
                        set
                        {
                                this._CodCampo = value;
                        }
                }


        /// <summary>
        /// Descrizione
        /// </summary>
                private string _Descrizione;
                /// <summary>
                /// Starts as the empty string. When an object is loaded, it is overwritten only by
                /// a non-NULL column value. Verifica throws when it is longer than 50 characters,
                /// and it is sent as NVarChar.
                /// </summary>
                public string Descrizione
                {
                        get
                        {
                                return this._Descrizione; 
                        }
                        set
                        {
                                this._Descrizione = value;
                        }
                }


        /// <summary>
        /// Tipo
        /// </summary>
                private string _Tipo;
                /// <summary>
                /// Defaults to "A" rather than null. A loaded row whose Tipo column is NULL
                /// therefore reads back as "A", not null. Verifica and GetLength both allow at most
                /// one character.
                /// </summary>
                public string Tipo
                {
                        get
                        {
                                return this._Tipo; 
                        }
                        set
                        {
                                this._Tipo = value;
                        }
                }


        /// <summary>
        /// Lunghezza
        /// </summary>
                private System.Nullable<short> _Lunghezza;
                   /// <summary>
        /// Lunghezza can be null (not value type)
        /// </summary>
                public System.Nullable<short> Lunghezza
                {
                        // Starts at 0 rather than null, so a new object that never sets it sends
                        // 0, not NULL. It is the only SmallInt parameter. Verifica does not check
                        // it, because it has no character length.
                        get
                        {
                                return this._Lunghezza; 
                        }
                        set
                        {
                                this._Lunghezza = value;
                        }
                }


        /// <summary>
        /// ProgressivoNumerico
        /// </summary>
                private string _ProgressivoNumerico;
                /// <summary>
                /// One-character value that defaults to "N". Like every field with an "N" default,
                /// it keeps "N" when the loaded column is NULL, because GetByReaderRow starts from
                /// the constructor.
                /// </summary>
                public string ProgressivoNumerico
                {
                        get
                        {
                                return this._ProgressivoNumerico; 
                        }
                        set
                        {
                                this._ProgressivoNumerico = value;
                        }
                }


        /// <summary>
        /// ProgressivoDataDa
        /// </summary>
                private string _ProgressivoDataDa;
                /// <summary>
                /// Defaults to "N". Verifica caps it at one character, and GetLength reports 1 for
                /// it.
                /// </summary>
                public string ProgressivoDataDa
                {
                        get
                        {
                                return this._ProgressivoDataDa; 
                        }
                        set
                        {
                                this._ProgressivoDataDa = value;
                        }
                }


        /// <summary>
        /// ProgressivoDataA
        /// </summary>
                private string _ProgressivoDataA;
                /// <summary>
                /// Defaults to "N", with the same one-character cap in Verifica and GetLength as
                /// ProgressivoDataDa.
                /// </summary>
                public string ProgressivoDataA
                {
                        get
                        {
                                return this._ProgressivoDataA; 
                        }
                        set
                        {
                                this._ProgressivoDataA = value;
                        }
                }


        /// <summary>
        /// CampoRottura
        /// </summary>
                private string _CampoRottura;
                /// <summary>
                /// Defaults to "N". A value such as "SI" (length 2) makes Verifica throw before any
                /// command is built.
                /// </summary>
                public string CampoRottura
                {
                        get
                        {
                                return this._CampoRottura; 
                        }
                        set
                        {
                                this._CampoRottura = value;
                        }
                }


        /// <summary>
        /// Obbligatorio
        /// </summary>
                private string _Obbligatorio;
                /// <summary>
                /// Defaults to "N" and is limited to one character. A NULL column keeps the "N"
                /// default when the row is loaded.
                /// </summary>
                public string Obbligatorio
                {
                        get
                        {
                                return this._Obbligatorio; 
                        }
                        set
                        {
                                this._Obbligatorio = value;
                        }
                }


        /// <summary>
        /// CampoControlloProgrLottoPrecedenti
        /// </summary>
                private string _CampoControlloProgrLottoPrecedenti;
                /// <summary>
                /// Defaults to "N" and is limited to one character by both Verifica and GetLength.
                /// </summary>
                public string CampoControlloProgrLottoPrecedenti
                {
                        get
                        {
                                return this._CampoControlloProgrLottoPrecedenti; 
                        }
                        set
                        {
                                this._CampoControlloProgrLottoPrecedenti = value;
                        }
                }


        /// <summary>
        /// CodiceMetadatoSolrilin
        /// </summary>
                private string _CodiceMetadatoSolrilin;
                /// <summary>
                /// Defaults to the empty string rather than "N". Verifica allows up to 10
                /// characters, and GetLength returns 10 for this name.
                /// </summary>
                public string CodiceMetadatoSolrilin
                {
                        get
                        {
                                return this._CodiceMetadatoSolrilin; 
                        }
                        set
                        {
                                this._CodiceMetadatoSolrilin = value;
                        }
                }


        /// <summary>
        /// DataInizioValiditaDocumenti
        /// </summary>
                private string _DataInizioValiditaDocumenti;
                /// <summary>
                /// Defaults to "N" and is capped at one character.
                /// </summary>
                public string DataInizioValiditaDocumenti
                {
                        get
                        {
                                return this._DataInizioValiditaDocumenti; 
                        }
                        set
                        {
                                this._DataInizioValiditaDocumenti = value;
                        }
                }


        /// <summary>
        /// DataFineValiditaDocumenti
        /// </summary>
                private string _DataFineValiditaDocumenti;
                /// <summary>
                /// Defaults to "N" and is capped at one character, exactly like
                /// DataInizioValiditaDocumenti.
                /// </summary>
                public string DataFineValiditaDocumenti
                {
                        get
                        {
                                return this._DataFineValiditaDocumenti; 
                        }
                        set
                        {
                                this._DataFineValiditaDocumenti = value;
                        }
                }


        /// <summary>
        /// CodCampoObbligatorietaAlternativa
        /// </summary>
                private System.Nullable<int> _CodCampoObbligatorietaAlternativa;
                   /// <summary>
        /// CodCampoObbligatorietaAlternativa can be null (not value type)
        /// </summary>
                public System.Nullable<int> CodCampoObbligatorietaAlternativa
                {
                        // Has no constructor default, so it stays null unless it is set or loaded.
                        // AddParameters then sends DBNull.Value for it. GetByCodiceObbligatorieta
                        // filters on it together with CodTipoDocumento.
                        get
                        {
                                return this._CodCampoObbligatorietaAlternativa; 
                        }
                        set
                        {
                                this._CodCampoObbligatorietaAlternativa = value;
                        }
                }


        /// <summary>
        /// AttributoDocEasy
        /// </summary>
                private string _AttributoDocEasy;
                /// <summary>
                /// No constructor default, so it is null on a new object. It allows up to 200
                /// characters. getElencoCampiAssociatiByCategoriaByDocumentoDocEasy reads this
                /// column straight from the table, not through this property.
                /// </summary>
                public string AttributoDocEasy
                {
                        get
                        {
                                return this._AttributoDocEasy; 
                        }
                        set
                        {
                                this._AttributoDocEasy = value;
                        }
                }


        /// <summary>
        /// AttributoConservazione
        /// </summary>
                private string _AttributoConservazione;
                /// <summary>
                /// No constructor default, so it is null on a new object. It allows up to 200
                /// characters, and GetByCodiceAttributoConservazione filters on it.
                /// </summary>
                public string AttributoConservazione
                {
                        get
                        {
                                return this._AttributoConservazione; 
                        }
                        set
                        {
                                this._AttributoConservazione = value;
                        }
                }


        /// <summary>
        /// AmmettiSpazio
        /// </summary>
                private string _AmmettiSpazio;
                /// <summary>
                /// Defaults to "N" and is capped at one character. It is the last column in the
                /// INSERT list and the UPDATE SET list.
                /// </summary>
                public string AmmettiSpazio
                {
                        get
                        {
                                return this._AmmettiSpazio; 
                        }
                        set
                        {
                                this._AmmettiSpazio = value;
                        }
                }



                /// <summary>
        /// CodTipoDocumento (int) NonNullable
        /// </summary>
                public int NN_CodTipoDocumento
                {
                        // Boxing an empty Nullable<int> gives a null object, and
                        // Convert.ToInt32(object) turns null into 0. So an unset key reads as 0
                        // here, while a set value comes back unchanged (17 gives 17). The catch
                        // also maps any conversion failure to 0, so 0 here cannot tell an unset
                        // key from a stored 0.
                        get
                        {
                                try{ 
                                   return System.Convert.ToInt32(this._CodTipoDocumento); 
                                   }
                                catch{                                     
                                    return 0;
                                    }
                        }
                }

                /// <summary>
        /// CodCampo (int) NonNullable
        /// </summary>
                public int NN_CodCampo
                {
                        // Same mechanism as NN_CodTipoDocumento: a null CodCampo is boxed to null,
                        // which Convert.ToInt32 returns as 0.
                        get
                        {
                                try{ 
                                   return System.Convert.ToInt32(this._CodCampo); 
                                   }
                                catch{                                     
                                    return 0;
                                    }
                        }
                }

                /// <summary>
        /// Lunghezza (short) NonNullable
        /// </summary>
                public short NN_Lunghezza
                {
                        // Convert.ToInt16 on a boxed null returns 0. Because the constructor
                        // already sets Lunghezza to 0, a new object reads 0 whether or not the
                        // value was ever set.
                        get
                        {
                                try{ 
                                   return System.Convert.ToInt16(this._Lunghezza); 
                                   }
                                catch{                                     
                                    return 0;
                                    }
                        }
                }

                /// <summary>
        /// CodCampoObbligatorietaAlternativa (int) NonNullable
        /// </summary>
                public int NN_CodCampoObbligatorietaAlternativa
                {
                        // Returns 0 when CodCampoObbligatorietaAlternativa is null, which is its
                        // state on every new object until it is assigned.
                        get
                        {
                                try{ 
                                   return System.Convert.ToInt32(this._CodCampoObbligatorietaAlternativa); 
                                   }
                                catch{                                     
                                    return 0;
                                    }
                        }
                }


                
                /// <summary>
        /// is New object?
        /// </summary>
                bool _IsNew;
                /// <summary>
                /// The constructor sets this true and GetByReaderRow sets it false; Save and
                /// GetSaveCommand read it to choose between INSERT and UPDATE. Nothing here clears
                /// it after Insert. A caller that inserts and then saves the same object again must
                /// set it false itself to get an UPDATE.
                /// </summary>
                public bool IsNew
                {
                        get
                        {
                                return this._IsNew; 
                        }
                        set
                        {
                                this._IsNew = value;
                        }
                }



        // Constructors
                /// <summary>
                /// Constructor for new items
                /// </summary>
                public AS_TipiDocumento_Corpo()
                {
                        // These defaults are the values a new row gets when the caller changes
                        // nothing. They are also the values a loaded object keeps for any column
                        // that is NULL in the database. CodTipoDocumento, CodCampo,
                        // CodCampoObbligatorietaAlternativa, AttributoDocEasy and
                        // AttributoConservazione get no default and stay null.
                        _IsNew = true;
                        _Descrizione = "";
                        _Tipo = "A";
                        _Lunghezza = 0;
                        _ProgressivoNumerico = "N";
                        _ProgressivoDataDa = "N";
                        _ProgressivoDataA = "N";
                        _CampoRottura = "N";
                        _Obbligatorio = "N";
                        _CampoControlloProgrLottoPrecedenti = "N";
                        _CodiceMetadatoSolrilin = "";
                        _DataInizioValiditaDocumenti = "N";
                        _DataFineValiditaDocumenti = "N";
                        _AmmettiSpazio = "N";
                }
                

        /// <summary>
                /// Builds an instance from the current row of a data reader
                /// </summary>
                private static AS_TipiDocumento_Corpo GetByReaderRow(System.Data.SqlClient.SqlDataReader rd) 
                {
                        // Starting from the constructor means every DBNull column keeps its
                        // default instead of becoming null: Tipo NULL gives "A", Lunghezza NULL
                        // gives 0, CampoRottura NULL gives "N". Every rd[name] lookup needs that
                        // column in the result set, because SqlDataReader throws
                        // IndexOutOfRangeException for an unknown name. Any SELECT feeding this
                        // method must therefore return all eighteen columns.
                        AS_TipiDocumento_Corpo o = new AS_TipiDocumento_Corpo();
                        if (rd["CodTipoDocumento"] != System.DBNull.Value)
                        {
                                // Convert.ToInt32 accepts any numeric column type, unlike a direct
                                // (int) unbox. Its result is stored through the property, which
                                // wraps it into the Nullable field.
                                o.CodTipoDocumento = System.Convert.ToInt32(rd["CodTipoDocumento"]);
                        }
                        if (rd["CodCampo"] != System.DBNull.Value)
                        {
                                o.CodCampo = System.Convert.ToInt32(rd["CodCampo"]);
                        }
                        if (rd["Descrizione"] != System.DBNull.Value)
                        {
                                o.Descrizione = System.Convert.ToString(rd["Descrizione"]);
                        }
                        if (rd["Tipo"] != System.DBNull.Value)
                        {
                                o.Tipo = System.Convert.ToString(rd["Tipo"]);
                        }
                        if (rd["Lunghezza"] != System.DBNull.Value)
                        {
                                // Convert.ToInt16 throws OverflowException when the stored number
                                // is outside the range -32768 to 32767.
                                o.Lunghezza = System.Convert.ToInt16(rd["Lunghezza"]);
                        }
                        if (rd["ProgressivoNumerico"] != System.DBNull.Value)
                        {
                                o.ProgressivoNumerico = System.Convert.ToString(rd["ProgressivoNumerico"]);
                        }
                        if (rd["ProgressivoDataDa"] != System.DBNull.Value)
                        {
                                o.ProgressivoDataDa = System.Convert.ToString(rd["ProgressivoDataDa"]);
                        }
                        if (rd["ProgressivoDataA"] != System.DBNull.Value)
                        {
                                o.ProgressivoDataA = System.Convert.ToString(rd["ProgressivoDataA"]);
                        }
                        if (rd["CampoRottura"] != System.DBNull.Value)
                        {
                                o.CampoRottura = System.Convert.ToString(rd["CampoRottura"]);
                        }
                        if (rd["Obbligatorio"] != System.DBNull.Value)
                        {
                                o.Obbligatorio = System.Convert.ToString(rd["Obbligatorio"]);
                        }
                        if (rd["CampoControlloProgrLottoPrecedenti"] != System.DBNull.Value)
                        {
                                o.CampoControlloProgrLottoPrecedenti = System.Convert.ToString(rd["CampoControlloProgrLottoPrecedenti"]);
                        }
                        if (rd["CodiceMetadatoSolrilin"] != System.DBNull.Value)
                        {
                                // Read like the other string columns; an empty-string column value
                                // replaces the empty default with itself, so no difference is
                                // visible.
                                o.CodiceMetadatoSolrilin = System.Convert.ToString(rd["CodiceMetadatoSolrilin"]);
                        }
                        if (rd["DataInizioValiditaDocumenti"] != System.DBNull.Value)
                        {
                                o.DataInizioValiditaDocumenti = System.Convert.ToString(rd["DataInizioValiditaDocumenti"]);
                        }
                        if (rd["DataFineValiditaDocumenti"] != System.DBNull.Value)
                        {
                                o.DataFineValiditaDocumenti = System.Convert.ToString(rd["DataFineValiditaDocumenti"]);
                        }
                        if (rd["CodCampoObbligatorietaAlternativa"] != System.DBNull.Value)
                        {
                                // Assigned only when non-NULL, so a NULL column leaves this field
                                // null, since the constructor gives it no default.
                                o.CodCampoObbligatorietaAlternativa = System.Convert.ToInt32(rd["CodCampoObbligatorietaAlternativa"]);
                        }
                        if (rd["AttributoDocEasy"] != System.DBNull.Value)
                        {
                                o.AttributoDocEasy = System.Convert.ToString(rd["AttributoDocEasy"]);
                        }
                        if (rd["AttributoConservazione"] != System.DBNull.Value)
                        {
                                o.AttributoConservazione = System.Convert.ToString(rd["AttributoConservazione"]);
                        }

                        if (rd["AmmettiSpazio"] != System.DBNull.Value)
                        {
                                o.AmmettiSpazio = System.Convert.ToString(rd["AmmettiSpazio"]);
                        }
                        // Marks the object as loaded. A later Save then issues an UPDATE keyed on
                        // the CodTipoDocumento and CodCampo values just read.
                        o.IsNew = false;
                        return o;
                }
                

        /// <summary>
                /// Returns a AS_TipiDocumento_Corpo_Collection
                /// </summary>
                public static AS_TipiDocumento_Corpo_Collection GetAllCollection()
                {
                        // Unfiltered SELECT * through GetByDataReader. An empty table gives an
                        // empty collection, not null, unlike GetByCodice and
                        // GetByCodiceObbligatorieta.
                        return AS_TipiDocumento_Corpo.GetByDataReader(new System.Data.SqlClient.SqlCommand("SELECT * FROM AS_TipiDocumento_Corpo "));
                }
                

        /// <summary>
                /// Returns a AS_TipiDocumento_Corpo_Collection
                /// </summary>
                public static AS_TipiDocumento_Corpo_Collection GetAllCollection_Ord(string ColsOrder)
                {
                        // The ORDER BY text is concatenated into the SQL, so it goes through
                        // VerificaOrdinamento first. An invalid value throws ArgumentException
                        // before the command is created or any connection is opened.
                        return AS_TipiDocumento_Corpo.GetByDataReader(new System.Data.SqlClient.SqlCommand("SELECT * FROM AS_TipiDocumento_Corpo ORDER BY " + VerificaOrdinamento(ColsOrder) + " "));
                }
                

        /// <summary>
                /// Returns a all items in AS_TipiDocumento_Corpo Table
                /// </summary>
                public static System.Data.DataTable GetAllDatatable()
                {
                        // Returns the raw rows as a DataTable through TnetSql.ExecuteReader rather
                        // than typed objects. The constructor defaults and the IsNew flag
                        // therefore do not apply, and NULL columns stay DBNull in the table.
                        return TnetSql.ExecuteReader("SELECT * FROM AS_TipiDocumento_Corpo");
                }
                

        /// <summary>
                /// Returns a all items in AS_TipiDocumento_Corpo Table
                /// </summary>
                public static System.Data.DataTable GetAllDatatable_Ord(string ColsOrder)
                {
                        // Same ORDER BY check and concatenation as GetAllCollection_Ord, but the
                        // result is a DataTable.
                        return TnetSql.ExecuteReader("SELECT * FROM AS_TipiDocumento_Corpo ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
                }


        /// <summary>
        /// Accetta nella clausola ORDER BY solo nomi di colonna, virgole, spazi e ASC/DESC
        /// </summary>
        private static string VerificaOrdinamento(string ColsOrder)
        {
            // A null argument skips the check and is returned unchanged. Any other value must
            // match the TnetSql.ORDINAMENTO_COLONNE_O_VUOTO pattern, compared case-insensitively,
            // or an ArgumentException naming ColsOrder is thrown. A valid value is returned
            // exactly as given, with no trimming.
            if (ColsOrder != null && !System.Text.RegularExpressions.Regex.IsMatch(ColsOrder, TnetSql.ORDINAMENTO_COLONNE_O_VUOTO, System.Text.RegularExpressions.RegexOptions.IgnoreCase))
            {
              throw new System.ArgumentException("Ordinamento non valido", "ColsOrder");
            }
            return ColsOrder;
        }
                

        /// <summary>
                /// Returns a AS_TipiDocumento_Corpo_Collection
                /// </summary>
                public static AS_TipiDocumento_Corpo_Collection GetByDataReader(System.Data.SqlClient.SqlCommand cmd)
                {
                        // The command's Connection is replaced by a new connection built from
                        // TnetSql.ConnectionString, so callers pass a command without one. Open
                        // runs before the try, so a failure there propagates as thrown, without
                        // the wrapping applied below.
                        AS_TipiDocumento_Corpo_Collection coll = new AS_TipiDocumento_Corpo_Collection();
					System.Data.SqlClient.SqlConnection conn = new System.Data.SqlClient.SqlConnection(TnetSql.ConnectionString);
                        System.Data.SqlClient.SqlDataReader rd = null;
                        cmd.Connection = conn;
                        conn.Open();
                        // Makes the pagination lookup run only on the first row; later rows skip
                        // it.
                        bool first = true;
                        try
                        {
                                rd = cmd.ExecuteReader();

                                while (rd.Read())
                                {
                                        if (first) { first = false; 
					// A query that adds a totaleRigheQuery column reports its total row count
					// here. When that column is missing, or is not a boxed int, the empty catch
					// leaves TotaleRighePerPaginazione unchanged, so plain SELECTs also work.
					try { coll.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"]; } catch { } }
                                        coll.Add(AS_TipiDocumento_Corpo.GetByReaderRow(rd));
                                }
                        }
                        catch(System.Data.SqlClient.SqlException sqlex)
                        {
                                // Both handlers rethrow as a plain System.Exception with the same
                                // message and the original exception as InnerException. A caller
                                // that needs the SqlException details must therefore read
                                // InnerException.
                                throw new System.Exception(sqlex.Message, sqlex);
                        }
                        catch(System.Exception ex)
                        {
                                throw new System.Exception(ex.Message, ex);
                        }
                        finally
                        {
                                // The reader is closed before the connection. rd is still null
                                // when ExecuteReader itself failed, which is why it is tested
                                // before Close.
                                if (rd != null && !rd.IsClosed) { rd.Close(); }   
                                conn.Close(); 
                                conn.Dispose();
                        }
                        // Returned only after the reader and connection are closed, so the objects
                        // it holds keep no database resources open. When no rows are read, the
                        // collection is empty, with TotaleRighePerPaginazione left at its initial
                        // value.
                        return coll;
                }
                

        /// <summary>
        /// Returns an instance from this PK
        /// </summary>
        /// <param name="par_CodTipoDocumento"></param>
        /// <param name="par_CodCampo"></param>
        /// <returns></returns>
        public static AS_TipiDocumento_Corpo GetByPk(
                            object par_CodTipoDocumento,
                            object par_CodCampo)
        {
            // Builds the filter with AS_TipiDocumento_Corpo_Query and runs it through
            // GetCollection. Both key values are taken as object, so the caller decides the boxed
            // type passed to AddWhereUguale.
            AS_TipiDocumento_Corpo_Query q = new AS_TipiDocumento_Corpo_Query();

            q.AddWhereUguale(DB.AS_TipiDocumento_Corpo.Columns.CodTipoDocumento, par_CodTipoDocumento); 
            q.AddWhereUguale(DB.AS_TipiDocumento_Corpo.Columns.CodCampo, par_CodCampo);
            AS_TipiDocumento_Corpo_Collection coll = q.GetCollection();
            // Returns the first match, or null when no row has both key values. Callers must check
            // for null before use.
            if (coll.Count > 0)
              return coll[0];
            else
              return null;
        }
                
        /// <summary>
                /// Adds the SqlParameters to the INSERT, UPDATE and DELETE commands
                /// </summary>
                private void AddParameters(System.Data.SqlClient.SqlCommand cmd)
                {
                        // Adds all eighteen column parameters, the two keys included, to every
                        // INSERT and UPDATE command; the UPDATE uses the key parameters only in
                        // its WHERE clause. Unset nullable values and null strings become
                        // DBNull.Value, because a parameter whose Value is null is not sent as SQL
                        // NULL.
                        System.Data.SqlClient.SqlParameter param1;
                        if (!this._CodTipoDocumento.HasValue)
                        {
                                // A key left null by the constructor is sent as DBNull here rather
                                // than being rejected; Verifica does not check the numeric
                                // columns.
                                param1 = new System.Data.SqlClient.SqlParameter(
                        		"@CodTipoDocumento", System.DBNull.Value
                );
                        }
                        else
                        {
                                param1 = new System.Data.SqlClient.SqlParameter(
                                        "@CodTipoDocumento", this._CodTipoDocumento
                );
                        }
                        // SqlDbType is set after construction, overriding any type inferred from
                        // the value. A DBNull parameter therefore still goes to the server as Int.
                        param1.SqlDbType = System.Data.SqlDbType.Int;
                        cmd.Parameters.Add(param1);

                        System.Data.SqlClient.SqlParameter param2;
                        if (!this._CodCampo.HasValue)
                        {
                                param2 = new System.Data.SqlClient.SqlParameter(
                        		"@CodCampo", System.DBNull.Value
                );
                        }
                        else
                        {
                                param2 = new System.Data.SqlClient.SqlParameter(
                                        "@CodCampo", this._CodCampo
                );
                        }
                        param2.SqlDbType = System.Data.SqlDbType.Int;
                        cmd.Parameters.Add(param2);

                        System.Data.SqlClient.SqlParameter param3;
                        // Null strings go out as DBNull, while the empty string set by the
                        // constructor is sent as an empty NVarChar, not as NULL.
                        if (this._Descrizione == null)
                        {
                                param3 = new System.Data.SqlClient.SqlParameter(
                        		"@Descrizione", System.DBNull.Value
                );
                        }
                        else
                        {
                                param3 = new System.Data.SqlClient.SqlParameter(
                                        "@Descrizione", this._Descrizione
                );
                        }
                        // Strings are sent as NVarChar with no Size set on the parameter. The
                        // column limits are applied by Verifica, which runs before AddParameters
                        // on the INSERT and UPDATE paths.
                        param3.SqlDbType = System.Data.SqlDbType.NVarChar;
                        cmd.Parameters.Add(param3);

                        System.Data.SqlClient.SqlParameter param4;
                        if (this._Tipo == null)
                        {
                                param4 = new System.Data.SqlClient.SqlParameter(
                        		"@Tipo", System.DBNull.Value
                );
                        }
                        else
                        {
                                param4 = new System.Data.SqlClient.SqlParameter(
                                        "@Tipo", this._Tipo
                );
                        }
                        param4.SqlDbType = System.Data.SqlDbType.NVarChar;
                        cmd.Parameters.Add(param4);

                        System.Data.SqlClient.SqlParameter param5;
                        if (!this._Lunghezza.HasValue)
                        {
                                param5 = new System.Data.SqlClient.SqlParameter(
                        		"@Lunghezza", System.DBNull.Value
                );
                        }
                        else
                        {
                                param5 = new System.Data.SqlClient.SqlParameter(
                                        "@Lunghezza", this._Lunghezza
                );
                        }
                        // SmallInt matches the short type of Lunghezza. A value that was never set
                        // is sent as 0 from the constructor default, not as NULL.
                        param5.SqlDbType = System.Data.SqlDbType.SmallInt;
                        cmd.Parameters.Add(param5);

                        System.Data.SqlClient.SqlParameter param6;
                        if (this._ProgressivoNumerico == null)
                        {
                                param6 = new System.Data.SqlClient.SqlParameter(
                        		"@ProgressivoNumerico", System.DBNull.Value
                );
                        }
                        else
                        {
                                param6 = new System.Data.SqlClient.SqlParameter(
                                        "@ProgressivoNumerico", this._ProgressivoNumerico
                );
                        }
                        param6.SqlDbType = System.Data.SqlDbType.NVarChar;
                        cmd.Parameters.Add(param6);

                        System.Data.SqlClient.SqlParameter param7;
                        if (this._ProgressivoDataDa == null)
                        {
                                param7 = new System.Data.SqlClient.SqlParameter(
                        		"@ProgressivoDataDa", System.DBNull.Value
                );
                        }
                        else
                        {
                                param7 = new System.Data.SqlClient.SqlParameter(
                                        "@ProgressivoDataDa", this._ProgressivoDataDa
                );
                        }
                        param7.SqlDbType = System.Data.SqlDbType.NVarChar;
                        cmd.Parameters.Add(param7);

                        System.Data.SqlClient.SqlParameter param8;
                        if (this._ProgressivoDataA == null)
                        {
                                param8 = new System.Data.SqlClient.SqlParameter(
                        		"@ProgressivoDataA", System.DBNull.Value
                );
                        }
                        else
                        {
                                param8 = new System.Data.SqlClient.SqlParameter(
                                        "@ProgressivoDataA", this._ProgressivoDataA
                );
                        }
                        param8.SqlDbType = System.Data.SqlDbType.NVarChar;
                        cmd.Parameters.Add(param8);

                        System.Data.SqlClient.SqlParameter param9;
                        if (this._CampoRottura == null)
                        {
                                param9 = new System.Data.SqlClient.SqlParameter(
                        		"@CampoRottura", System.DBNull.Value
                );
                        }
                        else
                        {
                                param9 = new System.Data.SqlClient.SqlParameter(
                                        "@CampoRottura", this._CampoRottura
                );
                        }
                        param9.SqlDbType = System.Data.SqlDbType.NVarChar;
                        cmd.Parameters.Add(param9);

                        System.Data.SqlClient.SqlParameter param10;
                        if (this._Obbligatorio == null)
                        {
                                param10 = new System.Data.SqlClient.SqlParameter(
                        		"@Obbligatorio", System.DBNull.Value
                );
                        }
                        else
                        {
                                param10 = new System.Data.SqlClient.SqlParameter(
                                        "@Obbligatorio", this._Obbligatorio
                );
                        }
                        param10.SqlDbType = System.Data.SqlDbType.NVarChar;
                        cmd.Parameters.Add(param10);

                        System.Data.SqlClient.SqlParameter param11;
                        if (this._CampoControlloProgrLottoPrecedenti == null)
                        {
                                param11 = new System.Data.SqlClient.SqlParameter(
                        		"@CampoControlloProgrLottoPrecedenti", System.DBNull.Value
                );
                        }
                        else
                        {
                                param11 = new System.Data.SqlClient.SqlParameter(
                                        "@CampoControlloProgrLottoPrecedenti", this._CampoControlloProgrLottoPrecedenti
                );
                        }
                        param11.SqlDbType = System.Data.SqlDbType.NVarChar;
                        cmd.Parameters.Add(param11);

                        System.Data.SqlClient.SqlParameter param12;
                        if (this._CodiceMetadatoSolrilin == null)
                        {
                                param12 = new System.Data.SqlClient.SqlParameter(
                        		"@CodiceMetadatoSolrilin", System.DBNull.Value
                );
                        }
                        else
                        {
                                param12 = new System.Data.SqlClient.SqlParameter(
                                        "@CodiceMetadatoSolrilin", this._CodiceMetadatoSolrilin
                );
                        }
                        // Sent as NVarChar like the other strings. Its 10-character limit is
                        // applied in Verifica, not on the parameter.
                        param12.SqlDbType = System.Data.SqlDbType.NVarChar;
                        cmd.Parameters.Add(param12);

                        System.Data.SqlClient.SqlParameter param13;
                        if (this._DataInizioValiditaDocumenti == null)
                        {
                                param13 = new System.Data.SqlClient.SqlParameter(
                        		"@DataInizioValiditaDocumenti", System.DBNull.Value
                );
                        }
                        else
                        {
                                param13 = new System.Data.SqlClient.SqlParameter(
                                        "@DataInizioValiditaDocumenti", this._DataInizioValiditaDocumenti
                );
                        }
                        param13.SqlDbType = System.Data.SqlDbType.NVarChar;
                        cmd.Parameters.Add(param13);

                        System.Data.SqlClient.SqlParameter param14;
                        if (this._DataFineValiditaDocumenti == null)
                        {
                                param14 = new System.Data.SqlClient.SqlParameter(
                        		"@DataFineValiditaDocumenti", System.DBNull.Value
                );
                        }
                        else
                        {
                                param14 = new System.Data.SqlClient.SqlParameter(
                                        "@DataFineValiditaDocumenti", this._DataFineValiditaDocumenti
                );
                        }
                        param14.SqlDbType = System.Data.SqlDbType.NVarChar;
                        cmd.Parameters.Add(param14);

                        System.Data.SqlClient.SqlParameter param15;
                        if (!this._CodCampoObbligatorietaAlternativa.HasValue)
                        {
                                param15 = new System.Data.SqlClient.SqlParameter(
                        		"@CodCampoObbligatorietaAlternativa", System.DBNull.Value
                );
                        }
                        else
                        {
                                param15 = new System.Data.SqlClient.SqlParameter(
                                        "@CodCampoObbligatorietaAlternativa", this._CodCampoObbligatorietaAlternativa
                );
                        }
                        // Int, like the two key parameters. It becomes DBNull whenever the
                        // property was never assigned.
                        param15.SqlDbType = System.Data.SqlDbType.Int;
                        cmd.Parameters.Add(param15);

                        System.Data.SqlClient.SqlParameter param16;
                        if (this._AttributoDocEasy == null)
                        {
                                param16 = new System.Data.SqlClient.SqlParameter(
                        		"@AttributoDocEasy", System.DBNull.Value
                );
                        }
                        else
                        {
                                param16 = new System.Data.SqlClient.SqlParameter(
                                        "@AttributoDocEasy", this._AttributoDocEasy
                );
                        }
                        param16.SqlDbType = System.Data.SqlDbType.NVarChar;
                        cmd.Parameters.Add(param16);

                        System.Data.SqlClient.SqlParameter param17;
                        if (this._AttributoConservazione == null)
                        {
                                param17 = new System.Data.SqlClient.SqlParameter(
                        		"@AttributoConservazione", System.DBNull.Value
                );
                        }
                        else
                        {
                                param17 = new System.Data.SqlClient.SqlParameter(
                                        "@AttributoConservazione", this._AttributoConservazione
                );
                        }
                        // AttributoConservazione goes out as NVarChar with the 200-character limit
                        // applied earlier by Verifica.
                        param17.SqlDbType = System.Data.SqlDbType.NVarChar;
                        cmd.Parameters.Add(param17);

                        System.Data.SqlClient.SqlParameter param18;
                        if (this._AmmettiSpazio == null)
                        {
                                param18 = new System.Data.SqlClient.SqlParameter(
                        		"@AmmettiSpazio", System.DBNull.Value
                );
                        }
                        else
                        {
                                param18 = new System.Data.SqlClient.SqlParameter(
                                        "@AmmettiSpazio", this._AmmettiSpazio
                );
                        }
                        param18.SqlDbType = System.Data.SqlDbType.NVarChar;
                        cmd.Parameters.Add(param18);

                }
                

        /// <summary>
        /// Returns a SqlCommand (INSERT) for this object. 
        /// </summary>
        /// <returns></returns>
                public System.Data.SqlClient.SqlCommand GetInsertCommand()
                {
                        // Verifica runs before the command is built. A string over its limit
                        // throws a plain Exception with an Italian message, and no command is
                        // returned.
                        Verifica();
                        System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand();
                        AddParameters(cmd);
                        // Column and parameter names follow AddParameters one for one. The command
                        // has no connection set; Insert passes it to TnetSql.ExecuteNonQuery, and
                        // GetSaveCommand hands it to the caller.
                        cmd.CommandText = "INSERT INTO AS_TipiDocumento_Corpo(CodTipoDocumento, CodCampo, Descrizione, Tipo, Lunghezza, ProgressivoNumerico, ProgressivoDataDa, ProgressivoDataA, CampoRottura, Obbligatorio, CampoControlloProgrLottoPrecedenti, CodiceMetadatoSolrilin, DataInizioValiditaDocumenti, DataFineValiditaDocumenti, CodCampoObbligatorietaAlternativa, AttributoDocEasy, AttributoConservazione, AmmettiSpazio) VALUES (@CodTipoDocumento, @CodCampo, @Descrizione, @Tipo, @Lunghezza, @ProgressivoNumerico, @ProgressivoDataDa, @ProgressivoDataA, @CampoRottura, @Obbligatorio, @CampoControlloProgrLottoPrecedenti, @CodiceMetadatoSolrilin, @DataInizioValiditaDocumenti, @DataFineValiditaDocumenti, @CodCampoObbligatorietaAlternativa, @AttributoDocEasy, @AttributoConservazione, @AmmettiSpazio)";
                        return cmd;
                }
                
        /// <summary>
                /// Inserts a AS_TipiDocumento_Corpo record. Returns rows affected. 
                /// </summary>
                public int Insert()
                {
                        // Returns the affected row count from TnetSql.ExecuteNonQuery. IsNew is
                        // left true.
                        return TnetSql.ExecuteNonQuery(GetInsertCommand());
                }
                

        /// <summary>
        /// Returns a SqlCommand (UPDATE) for this object. 
        /// </summary>
        /// <returns></returns>
                public System.Data.SqlClient.SqlCommand GetUpdateCommand()
                {
                        // Same length validation as the INSERT path, so an UPDATE cannot write a
                        // value the INSERT would have refused.
                        Verifica();
                        System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand();
                        AddParameters(cmd);
                        // The key columns appear only in the WHERE clause, so an UPDATE never
                        // changes them. If CodCampo on an object loaded with key (5, 3) is set to
                        // 4, the command targets row (5, 4) and leaves (5, 3) untouched.
                        cmd.CommandText = "UPDATE AS_TipiDocumento_Corpo SET Descrizione = @Descrizione,Tipo = @Tipo,Lunghezza = @Lunghezza,ProgressivoNumerico = @ProgressivoNumerico,ProgressivoDataDa = @ProgressivoDataDa,ProgressivoDataA = @ProgressivoDataA,CampoRottura = @CampoRottura,Obbligatorio = @Obbligatorio,CampoControlloProgrLottoPrecedenti = @CampoControlloProgrLottoPrecedenti,CodiceMetadatoSolrilin = @CodiceMetadatoSolrilin,DataInizioValiditaDocumenti = @DataInizioValiditaDocumenti,DataFineValiditaDocumenti = @DataFineValiditaDocumenti,CodCampoObbligatorietaAlternativa = @CodCampoObbligatorietaAlternativa,AttributoDocEasy = @AttributoDocEasy,AttributoConservazione = @AttributoConservazione,AmmettiSpazio = @AmmettiSpazio WHERE CodTipoDocumento = @CodTipoDocumento AND CodCampo = @CodCampo";
                        return cmd;
                }
                
        /// <summary>
                /// Updates a AS_TipiDocumento_Corpo record. Returns rows affected. 
                /// </summary>
                public int Update()
                {
                        // Returns rows affected; 0 means no row carries the object's current key
                        // values.
                        return TnetSql.ExecuteNonQuery(GetUpdateCommand());
                }
                
        /// <summary>
        /// Returns a SqlCommand (DELETE) for this object. 
        /// </summary>
        /// <returns></returns>
                public System.Data.SqlClient.SqlCommand GetDeleteCommand()
                {
                        // Builds only the two key parameters, with the same DBNull rule as
                        // AddParameters. Verifica is skipped, since no column values are written.
                        System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand();
                        System.Data.SqlClient.SqlParameter param19;
                        if (!this._CodTipoDocumento.HasValue)
                        {
                                param19 = new System.Data.SqlClient.SqlParameter(
                        		"@CodTipoDocumento", System.DBNull.Value
                );
                        }
                        else
                        {
                                param19 = new System.Data.SqlClient.SqlParameter(
                                        "@CodTipoDocumento", this._CodTipoDocumento
                );
                        }
                        param19.SqlDbType = System.Data.SqlDbType.Int;
                        cmd.Parameters.Add(param19);

                        System.Data.SqlClient.SqlParameter param20;
                        if (!this._CodCampo.HasValue)
                        {
                                param20 = new System.Data.SqlClient.SqlParameter(
                        		"@CodCampo", System.DBNull.Value
                );
                        }
                        else
                        {
                                param20 = new System.Data.SqlClient.SqlParameter(
                                        "@CodCampo", this._CodCampo
                );
                        }
                        param20.SqlDbType = System.Data.SqlDbType.Int;
                        cmd.Parameters.Add(param20);

                        // DELETE without FROM is valid T-SQL. The WHERE clause uses both key
                        // columns, so only the row with that exact pair is removed.
                        cmd.CommandText = "DELETE AS_TipiDocumento_Corpo WHERE CodTipoDocumento = @CodTipoDocumento AND CodCampo = @CodCampo";
                        return cmd;
                }
                
        /// <summary>
                /// Deletes a AS_TipiDocumento_Corpo record. Returns rows affected. 
                /// </summary>
                public int Delete()
                {
                        // Returns rows affected. The object's fields and IsNew are not changed by
                        // a delete.
                        return TnetSql.ExecuteNonQuery(GetDeleteCommand());
                }
                
        /// <summary>
                /// Saves the current state of the object depending of the state IsNew. 
                /// </summary>
                public void Save()
                {
                        // The row count returned by Insert or Update is discarded. A save whose
                        // UPDATE matches no row therefore raises no error and reports nothing.
                        if (this.IsNew)
                        {
                                this.Insert();
                        }
                        else
                        {
                                this.Update();
                        }
                }
                
        /// <summary>
                /// Gives the corresponding save command (INSERT or UPDATE) depending of the state IsNew. 
                /// </summary>
                public System.Data.SqlClient.SqlCommand GetSaveCommand()
                {
                        // Makes the same IsNew choice as Save, but returns the command for the
                        // caller to run, with Verifica already applied.
                        if (this.IsNew)
                        {
                                return this.GetInsertCommand();
                        }
                        else
                        {
                                return this.GetUpdateCommand();
                        }
                }
                

        /// <summary>
        /// Verifica
        /// </summary>
        private void Verifica()
        {
            // Null and empty strings skip every check. The checks run in field order and stop at
            // the first over-length value, so only the first offending field is reported. The
            // numeric fields Lunghezza, the two keys and CodCampoObbligatorietaAlternativa are
            // never checked.
            if (!string.IsNullOrEmpty(this._Descrizione) && this._Descrizione.Length > 50 )
            {
              // Example: a 51-character Descrizione throws here, while exactly 50 characters
              // passes, since the test is Length > 50.
              throw new System.Exception("Campo Descrizione: la lunghezza eccede i 50 caratteri consentiti");
            }
            // Example: a Tipo of "AB" has length 2, which exceeds 1 and throws. "A" and the empty
            // string both pass.
            if (!string.IsNullOrEmpty(this._Tipo) && this._Tipo.Length > 1 )
            {
              throw new System.Exception("Campo Tipo: la lunghezza eccede i 1 caratteri consentiti");
            }
            if (!string.IsNullOrEmpty(this._ProgressivoNumerico) && this._ProgressivoNumerico.Length > 1 )
            {
              throw new System.Exception("Campo ProgressivoNumerico: la lunghezza eccede i 1 caratteri consentiti");
            }
            if (!string.IsNullOrEmpty(this._ProgressivoDataDa) && this._ProgressivoDataDa.Length > 1 )
            {
              throw new System.Exception("Campo ProgressivoDataDa: la lunghezza eccede i 1 caratteri consentiti");
            }
            if (!string.IsNullOrEmpty(this._ProgressivoDataA) && this._ProgressivoDataA.Length > 1 )
            {
              throw new System.Exception("Campo ProgressivoDataA: la lunghezza eccede i 1 caratteri consentiti");
            }
            if (!string.IsNullOrEmpty(this._CampoRottura) && this._CampoRottura.Length > 1 )
            {
              throw new System.Exception("Campo CampoRottura: la lunghezza eccede i 1 caratteri consentiti");
            }
            if (!string.IsNullOrEmpty(this._Obbligatorio) && this._Obbligatorio.Length > 1 )
            {
              throw new System.Exception("Campo Obbligatorio: la lunghezza eccede i 1 caratteri consentiti");
            }
            if (!string.IsNullOrEmpty(this._CampoControlloProgrLottoPrecedenti) && this._CampoControlloProgrLottoPrecedenti.Length > 1 )
            {
              throw new System.Exception("Campo CampoControlloProgrLottoPrecedenti: la lunghezza eccede i 1 caratteri consentiti");
            }
            // The limit here is 10, not 1. An 11-character code throws, and the constructor's
            // empty string passes.
            if (!string.IsNullOrEmpty(this._CodiceMetadatoSolrilin) && this._CodiceMetadatoSolrilin.Length > 10 )
            {
              throw new System.Exception("Campo CodiceMetadatoSolrilin: la lunghezza eccede i 10 caratteri consentiti");
            }
            if (!string.IsNullOrEmpty(this._DataInizioValiditaDocumenti) && this._DataInizioValiditaDocumenti.Length > 1 )
            {
              throw new System.Exception("Campo DataInizioValiditaDocumenti: la lunghezza eccede i 1 caratteri consentiti");
            }
            if (!string.IsNullOrEmpty(this._DataFineValiditaDocumenti) && this._DataFineValiditaDocumenti.Length > 1 )
            {
              throw new System.Exception("Campo DataFineValiditaDocumenti: la lunghezza eccede i 1 caratteri consentiti");
            }
            // AttributoDocEasy and AttributoConservazione share the 200-character limit. A
            // 201-character value throws.
            if (!string.IsNullOrEmpty(this._AttributoDocEasy) && this._AttributoDocEasy.Length > 200 )
            {
              throw new System.Exception("Campo AttributoDocEasy: la lunghezza eccede i 200 caratteri consentiti");
            }
            if (!string.IsNullOrEmpty(this._AttributoConservazione) && this._AttributoConservazione.Length > 200 )
            {
              throw new System.Exception("Campo AttributoConservazione: la lunghezza eccede i 200 caratteri consentiti");
            }
            if (!string.IsNullOrEmpty(this._AmmettiSpazio) && this._AmmettiSpazio.Length > 1 )
            {
              throw new System.Exception("Campo AmmettiSpazio: la lunghezza eccede i 1 caratteri consentiti");
            }
        }
                  

        /// <summary>
        /// GetLength
        /// </summary>
        public static int GetLength(string campo)
        {
            // Mirrors the limits in Verifica, keyed by the names in Columns. The comparison is
            // ordinal and case-sensitive, so "Descrizione" returns 50 but "descrizione" returns
            // -1.
            if (campo == "Descrizione" )
            {
              return 50;
            }
            if (campo == "Tipo" )
            {
              return 1;
            }
            if (campo == "ProgressivoNumerico" )
            {
              return 1;
            }
            if (campo == "ProgressivoDataDa" )
            {
              return 1;
            }
            if (campo == "ProgressivoDataA" )
            {
              return 1;
            }
            if (campo == "CampoRottura" )
            {
              return 1;
            }
            if (campo == "Obbligatorio" )
            {
              return 1;
            }
            if (campo == "CampoControlloProgrLottoPrecedenti" )
            {
              return 1;
            }
            // The only 10-character column, matching the check on CodiceMetadatoSolrilin in
            // Verifica.
            if (campo == "CodiceMetadatoSolrilin" )
            {
              return 10;
            }
            if (campo == "DataInizioValiditaDocumenti" )
            {
              return 1;
            }
            if (campo == "DataFineValiditaDocumenti" )
            {
              return 1;
            }
            // Both attribute columns return 200, matching Verifica.
            if (campo == "AttributoDocEasy" )
            {
              return 200;
            }
            if (campo == "AttributoConservazione" )
            {
              return 200;
            }
            if (campo == "AmmettiSpazio" )
            {
              return 1;
            }
            // Returns -1 for unknown names, for null and for the numeric columns, which have no
            // character limit in this class.
            return -1;
        }
                  

        /// <summary>
        /// Returns the items matching one key field
        /// </summary>
        /// <returns></returns>
        public static AS_TipiDocumento_Corpo_Collection GetByCodice(
                            object par_CodTipoDocumento)
        {
            // Filters on CodTipoDocumento only, so it returns every CodCampo row of that document
            // type.
            AS_TipiDocumento_Corpo_Query q = new AS_TipiDocumento_Corpo_Query();

            q.AddWhereUguale(DB.AS_TipiDocumento_Corpo.Columns.CodTipoDocumento, par_CodTipoDocumento); 
            AS_TipiDocumento_Corpo_Collection coll = q.GetCollection();
            // Returns null rather than an empty collection when nothing matches, so callers must
            // check before iterating.
            if (coll.Count > 0)
              return coll;
            else
              return null;
                  }
                

        /// <summary>
        /// Returns a instance by query for two key fields
        /// </summary>
        /// <returns></returns>
        public static AS_TipiDocumento_Corpo GetByCodiceAttributoConservazione(
                            object par_CodTipoDocumento,
                            object par_AttributoConservazione)
        {
            // Filters on CodTipoDocumento and AttributoConservazione. If several rows share both
            // values, only the first one GetCollection returns is given back; null when none
            // match.
            AS_TipiDocumento_Corpo_Query q = new AS_TipiDocumento_Corpo_Query();

            q.AddWhereUguale(DB.AS_TipiDocumento_Corpo.Columns.CodTipoDocumento, par_CodTipoDocumento); 
            q.AddWhereUguale(DB.AS_TipiDocumento_Corpo.Columns.AttributoConservazione, par_AttributoConservazione);
            AS_TipiDocumento_Corpo_Collection coll = q.GetCollection();
            if (coll.Count > 0)
              return coll[0];
            else
              return null;
                  }
                

        /// <summary>
        /// Returns the items matching two key fields
        /// </summary>
        /// <returns></returns>
        public static AS_TipiDocumento_Corpo_Collection GetByCodiceObbligatorieta(
                            object par_CodTipoDocumento,
                            object par_CodCampoObbligatorietaAlternativa)
        {
            // Filters on the document type and the alternative-field code together. A null
            // argument is passed to AddWhereUguale as given.
            AS_TipiDocumento_Corpo_Query q = new AS_TipiDocumento_Corpo_Query();

            q.AddWhereUguale(DB.AS_TipiDocumento_Corpo.Columns.CodTipoDocumento, par_CodTipoDocumento); 
            q.AddWhereUguale(DB.AS_TipiDocumento_Corpo.Columns.CodCampoObbligatorietaAlternativa, par_CodCampoObbligatorietaAlternativa);
            AS_TipiDocumento_Corpo_Collection coll = q.GetCollection();
            // Like GetByCodice, this returns null instead of an empty collection when no row
            // matches.
            if (coll.Count > 0)
              return coll;
            else
              return null;
                  }


        /// <summary>
        /// Restituisce i campi associati alla categoria e al tipo documento:
        /// chiave il codice campo della categoria, valore la descrizione
        /// </summary>
        /// <param name="codCategoria"></param>
        /// <param name="codTipoDocumento"></param>
        /// <returns></returns>
        public static System.Collections.Generic.Dictionary<int, string> getElencoCampiAssociatiByCategoriaByDocumento(object codCategoria,object codTipoDocumento)
        {

            // DISTINCT covers Descrizione, CodCampoCategoria and posizione together. The rows come
            // back ordered by StrutturaProspettive.posizione, and only category fields present in
            // StrutturaProspettive for that category are included.
            System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand(
@" SELECT  distinct  AS_TipiDocumento_Corpo.Descrizione, AS_CampiCategorie.CodCampoCategoria , StrutturaProspettive.posizione FROM AS_CampiCategorie  INNER JOIN AS_TipiDocumento_Corpo  ON AS_CampiCategorie.CodCampoTipoDocumento = AS_TipiDocumento_Corpo.CodCampo  INNER JOIN StrutturaProspettive  ON AS_CampiCategorie.CodCategoria = StrutturaProspettive.CodScheda  AND AS_CampiCategorie.codCampoCategoria = StrutturaProspettive.numCampo  Where AS_CampiCategorie.codCategoria = @codCategoria and AS_TipiDocumento_Corpo.codTipoDocumento =@codTipoDocumento  order by StrutturaProspettive.posizione");
            // Both arguments are sent as Int parameters whatever object type the caller passes, so
            // they must be convertible to int when the command runs.
            System.Data.SqlClient.SqlParameter tmpPar_codCategoria = new System.Data.SqlClient.SqlParameter("@codCategoria", codCategoria);
            tmpPar_codCategoria.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(tmpPar_codCategoria);
            System.Data.SqlClient.SqlParameter tmpPar_codTipoDocumento = new System.Data.SqlClient.SqlParameter("@codTipoDocumento", codTipoDocumento);
            tmpPar_codTipoDocumento.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(tmpPar_codTipoDocumento);


            // ToDictionary throws ArgumentException when two rows share a CodCampoCategoria, for
            // example one field listed at two positions. The (int) cast is an unbox, so
            // CodCampoCategoria must arrive as int. The (string) cast throws InvalidCastException
            // on a NULL Descrizione.
            var dizionarioRitorno = TnetSql.ExecuteReader(cmd).AsEnumerable().Select(dr =>
                 new {
                     codice_campo = dr["CodCampoCategoria"],
                     descrizione = dr["Descrizione"]
                 }).ToDictionary(kvp => (int)kvp.codice_campo, kvp => (string)kvp.descrizione);

            return dizionarioRitorno;

        }




        /// <summary>
        /// Restituisce i campi associati alla categoria e al tipo documento:
        /// chiave il codice campo della categoria, valore l'attributo DocEasy
        /// </summary>
        /// <param name="codCategoria"></param>
        /// <param name="codTipoDocumento"></param>
        /// <returns></returns>
        public static System.Collections.Generic.Dictionary<int, string> getElencoCampiAssociatiByCategoriaByDocumentoDocEasy(object codCategoria, object codTipoDocumento)
        {

            // Same joins and filters as the method above, but returns AttributoDocEasy under the
            // alias Descrizione. CodCampo and posizione are also in the DISTINCT list, so repeated
            // CodCampoCategoria values can still reach ToDictionary.
            System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand(
@" SELECT  distinct StrutturaProspettive.posizione, AS_TipiDocumento_Corpo.AttributoDocEasy as Descrizione, AS_CampiCategorie.CodCampoCategoria , AS_TipiDocumento_Corpo.CodCampo FROM AS_CampiCategorie  INNER JOIN AS_TipiDocumento_Corpo  ON AS_CampiCategorie.CodCampoTipoDocumento = AS_TipiDocumento_Corpo.CodCampo  INNER JOIN StrutturaProspettive  ON AS_CampiCategorie.CodCategoria = StrutturaProspettive.CodScheda  AND AS_CampiCategorie.codCampoCategoria = StrutturaProspettive.numCampo  Where AS_CampiCategorie.codCategoria = @codCategoria and AS_TipiDocumento_Corpo.codTipoDocumento =@codTipoDocumento  order by StrutturaProspettive.posizione");
            System.Data.SqlClient.SqlParameter tmpPar_codCategoria = new System.Data.SqlClient.SqlParameter("@codCategoria", codCategoria);
            tmpPar_codCategoria.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(tmpPar_codCategoria);
            System.Data.SqlClient.SqlParameter tmpPar_codTipoDocumento = new System.Data.SqlClient.SqlParameter("@codTipoDocumento", codTipoDocumento);
            tmpPar_codTipoDocumento.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(tmpPar_codTipoDocumento);


            // The as string operator turns a NULL AttributoDocEasy (DBNull) into a null dictionary
            // value instead of throwing, unlike the (string) cast in the other two lookups.
            var dizionarioRitorno = TnetSql.ExecuteReader(cmd).AsEnumerable().Select(dr =>
                 new {
                     codice_campo = dr["CodCampoCategoria"],
                     descrizione = dr["Descrizione"]
                 }).ToDictionary(kvp => (int)kvp.codice_campo, kvp => kvp.descrizione as string);

            return dizionarioRitorno;

        }


        /// <summary>
        /// Restituisce i campi associati alla categoria e al tipo documento:
        /// chiave il codice campo della categoria, valore l'attributo Fenberia
        /// </summary>
        /// <param name="codCategoria"></param>
        /// <param name="codTipoDocumento"></param>
        /// <returns></returns>
        public static System.Collections.Generic.Dictionary<int, string> getElencoCampiAssociatiByCategoriaByDocumentoFenberia(object codCategoria, object codTipoDocumento)
        {


            // Reads AttributoFenberia, a column this class does not map, under the alias
            // Descrizione, and orders by CodCampo rather than posizione. StrutturaProspettive is
            // still joined, so only category fields present there are returned.
            System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand(
               @" SELECT  distinct  AS_TipiDocumento_Corpo.AttributoFenberia as Descrizione, AS_CampiCategorie.CodCampoCategoria , AS_TipiDocumento_Corpo.CodCampo FROM AS_CampiCategorie  INNER JOIN AS_TipiDocumento_Corpo  ON AS_CampiCategorie.CodCampoTipoDocumento = AS_TipiDocumento_Corpo.CodCampo  INNER JOIN StrutturaProspettive  ON AS_CampiCategorie.CodCategoria = StrutturaProspettive.CodScheda  AND AS_CampiCategorie.codCampoCategoria = StrutturaProspettive.numCampo  Where AS_CampiCategorie.codCategoria = @codCategoria and AS_TipiDocumento_Corpo.codTipoDocumento =@codTipoDocumento  order by AS_TipiDocumento_Corpo.CodCampo");
            System.Data.SqlClient.SqlParameter tmpPar_codCategoria = new System.Data.SqlClient.SqlParameter("@codCategoria", codCategoria);
            tmpPar_codCategoria.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(tmpPar_codCategoria);
            System.Data.SqlClient.SqlParameter tmpPar_codTipoDocumento = new System.Data.SqlClient.SqlParameter("@codTipoDocumento", codTipoDocumento);
            tmpPar_codTipoDocumento.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(tmpPar_codTipoDocumento);


            // The (string) cast throws InvalidCastException when AttributoFenberia is NULL. A
            // CodCampoCategoria that appears twice makes ToDictionary throw ArgumentException.
            var dizionarioRitorno = TnetSql.ExecuteReader(cmd).AsEnumerable().Select(dr =>
                 new
                 {
                     codice_campo = dr["CodCampoCategoria"],
                     descrizione = dr["Descrizione"]
                 }).ToDictionary(kvp => (int)kvp.codice_campo, kvp => (string)kvp.descrizione);

            return dizionarioRitorno;

        }


        /// <summary>
        /// Column names
        /// </summary>
        public struct Columns
        {
            /// <summary>
            /// Each value must match the database column name exactly, since GetByPk and the other
            /// lookups pass these constants to AddWhereUguale to build their filters.
            /// </summary>
            public const string CodTipoDocumento = "CodTipoDocumento";
            public const string CodCampo = "CodCampo";
            public const string Descrizione = "Descrizione";
            public const string Tipo = "Tipo";
            public const string Lunghezza = "Lunghezza";
            public const string ProgressivoNumerico = "ProgressivoNumerico";
            public const string ProgressivoDataDa = "ProgressivoDataDa";
            public const string ProgressivoDataA = "ProgressivoDataA";
            public const string CampoRottura = "CampoRottura";
            public const string Obbligatorio = "Obbligatorio";
            public const string CampoControlloProgrLottoPrecedenti = "CampoControlloProgrLottoPrecedenti";
            public const string CodiceMetadatoSolrilin = "CodiceMetadatoSolrilin";
            public const string DataInizioValiditaDocumenti = "DataInizioValiditaDocumenti";
            public const string DataFineValiditaDocumenti = "DataFineValiditaDocumenti";
            public const string CodCampoObbligatorietaAlternativa = "CodCampoObbligatorietaAlternativa";
            public const string AttributoDocEasy = "AttributoDocEasy";
            public const string AttributoConservazione = "AttributoConservazione";
            public const string AmmettiSpazio = "AmmettiSpazio";
        }
                
    }
}
