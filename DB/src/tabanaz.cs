/*
 * Holds one row of the tabanaz table as an object with a nullable field per column, and loads such
 * rows from a database picked by an idDb key. GetAllCollection builds a plain SELECT and GetByPk
 * filters on codditt through tabanaz_Query. GetByDataReader opens a connection, runs the command
 * and turns each row into an object through GetByReaderRow, closing its reader and connection in a
 * finally block. Date columns appear twice: as a Nullable<DateTime> property and as a string _Str
 * property that converts through TnetConvert. Both write the same backing field.
 */
using System;
using System.Data.SqlClient;

namespace DB
{
	public partial class tabanaz : EntityGeneric
	{
		#region fields

		/// <summary>
		/// Key column. GetByPk filters on codditt alone and returns only the first match, so it is
		/// expected to identify at most one row.
		/// </summary>
		private string _codditt;
		/// <summary>
		/// Value-type columns are Nullable so that a database NULL can be told apart from 0; string
		/// columns use null for the same purpose.
		/// </summary>
		private Nullable<short> _tb_codanaz;
		private string _tb_azrags1;
		private string _tb_azrags2;
		private string _tb_azindir;
		private string _tb_azcap;
		private string _tb_azcitta;
		private string _tb_azprov;
		private string _tb_azcodf;
		private string _tb_azpiva;
		/// <summary>
		/// The ten tb_mascli_N fields, like the ten tb_masfor_N and nine tb_aztmacq_N fields below,
		/// are separate columns with no array behind them. Code that handles all of them must name
		/// each one.
		/// </summary>
		private Nullable<int> _tb_mascli_1;
		private Nullable<int> _tb_mascli_2;
		private Nullable<int> _tb_mascli_3;
		private Nullable<int> _tb_mascli_4;
		private Nullable<int> _tb_mascli_5;
		private Nullable<int> _tb_mascli_6;
		private Nullable<int> _tb_mascli_7;
		private Nullable<int> _tb_mascli_8;
		private Nullable<int> _tb_mascli_9;
		private Nullable<int> _tb_mascli_10;
		private Nullable<int> _tb_masfor_1;
		private Nullable<int> _tb_masfor_2;
		private Nullable<int> _tb_masfor_3;
		private Nullable<int> _tb_masfor_4;
		private Nullable<int> _tb_masfor_5;
		private Nullable<int> _tb_masfor_6;
		private Nullable<int> _tb_masfor_7;
		private Nullable<int> _tb_masfor_8;
		private Nullable<int> _tb_masfor_9;
		private Nullable<int> _tb_masfor_10;
		private Nullable<short> _tb_mesech;
		private Nullable<decimal> _tb_crediva;
		private string _tb_uffiva;
		private Nullable<short> _tb_escomp;
		private Nullable<short> _tb_codatt;
		private string _tb_mentri;
		/// <summary>
		/// Date fields such as this one have a matching _Str property further down, and both
		/// properties read and write this single field.
		/// </summary>
		private Nullable<DateTime> _tb_dtulliq;
		private Nullable<decimal> _tb_plafond;
		private string _tb_ventil;
		private Nullable<short> _tb_aztmacq_1;
		private Nullable<short> _tb_aztmacq_2;
		private Nullable<short> _tb_aztmacq_3;
		private Nullable<short> _tb_aztmacq_4;
		private Nullable<short> _tb_aztmacq_5;
		private Nullable<short> _tb_aztmacq_6;
		private Nullable<short> _tb_aztmacq_7;
		private Nullable<short> _tb_aztmacq_8;
		private Nullable<short> _tb_aztmacq_9;
		private Nullable<DateTime> _tb_dtullg;
		private Nullable<int> _tb_rgullg;
		private Nullable<int> _tb_riullg;
		private Nullable<decimal> _tb_prdalg;
		private Nullable<decimal> _tb_pravlg;
		private Nullable<DateTime> _tb_dtulel;
		private Nullable<int> _tb_rgulel;
		private Nullable<DateTime> _tb_dtulgm;
		private Nullable<int> _tb_riulgm;
		private Nullable<decimal> _tb_prcagm;
		private Nullable<decimal> _tb_prscgm;
		private Nullable<DateTime> _tb_dtulap;
		private Nullable<DateTime> _tb_dtulst;
		private Nullable<DateTime> _tb_dtatsw;
		/// <summary>
		/// Kept as an int of its own, apart from the date in _tb_dtatsw; neither the date property
		/// nor its _Str twin changes it.
		/// </summary>
		private Nullable<int> _tb_oratsw;
		private Nullable<DateTime> _tb_dtavsw;
		private Nullable<int> _tb_oravsw;
		private Nullable<DateTime> _tb_dtulrv;
		private Nullable<DateTime> _tb_dtulsv;
		private Nullable<decimal> _tb_recuiva;
		private Nullable<decimal> _tb_ac12iva;
		private Nullable<DateTime> _tb_dtulrci;
		private Nullable<DateTime> _tb_dtulrcv;
		private Nullable<int> _tb_rgulrci;
		private Nullable<int> _tb_rgulrcv;
		private Nullable<DateTime> _tb_dtulaca;
		private Nullable<DateTime> _tb_datnasc;
		private string _tb_locnasc;
		private string _tb_pronasc;
		private string _tb_sesso;
		private string _tb_perfis;
		private Nullable<short> _tb_natura;
		private string _tb_descatt;
		private Nullable<short> _tb_subcdat;
		private Nullable<DateTime> _tb_dtulppj;
		private Nullable<DateTime> _tb_dtulmrp;
		private Nullable<decimal> _tb_plafond2;
		private Nullable<decimal> _tb_plafond3;
		private Nullable<DateTime> _tb_dtulplaf;
		private Nullable<DateTime> _tb_dtulplaf2;
		private Nullable<DateTime> _tb_dtulplaf3;
		private string _tb_codattx;
		private string _tb_multatt;
		private string _tb_regautotr;
		private Nullable<decimal> _tb_crivacomp;
		private Nullable<decimal> _tb_crivacut;
		private Nullable<decimal> _tb_crivacompa;
		private Nullable<decimal> _tb_crivacuta;
		private string _tb_intraper;
		private string _tb_intraperacq;
		private string _tb_azcodpcon;
		private Nullable<int> _tb_azcodanag;
		private string _tb_azgestscad;
		private Nullable<short> _tb_azcodstud;
		private Nullable<short> _tb_azcodgrua;
		private string _tb_azstato;
		private string _tb_azpersfg;
		private string _tb_azprofes;
		private string _tb_azcondom;
		private string _tb_azcodcomu;
		private Nullable<int> _tb_uldestcorr;
		private Nullable<int> _tb_uldestsedel;
		private Nullable<int> _tb_uldestdomf;
		private Nullable<int> _tb_uldestresan;
		private string _tb_azsiglaric;
		private string _tb_azcognome;
		private string _tb_aznome;
		private string _tb_azcodcomn;
		private string _tb_aznazion1;
		private string _tb_aznazion2;
		private string _tb_aztelef;
		private string _tb_azfaxtlx;
		private string _tb_azemail;
		private string _tb_azwebsite;
		private string _tb_azusaem;
		private string _tb_azopnome;
		private string _tb_azwebuid;
		private string _tb_azwebpwd;
		private string _tb_azstanasc;
		private string _tb_azcodfisest;
		private string _tb_azcell;
		private string _tb_aztitolo;
		private Nullable<DateTime> _tb_azultagg;
		private string _tb_azcoddpr;
		private string _tb_azsolo740;
		private string _tb_azstatofed;
		private Nullable<int> _tb_pgullg;
		private string _tb_azdoppes;
		private Nullable<short> _tb_escompp;
		private Nullable<DateTime> _tb_dtullgp;
		private Nullable<int> _tb_rgullgp;
		private Nullable<int> _tb_riullgp;
		private Nullable<decimal> _tb_prdalgp;
		private Nullable<decimal> _tb_pravlgp;
		private Nullable<int> _tb_pgullgp;
		private string _tb_azsoggresi;
		private string _tb_azomocodice;
		private string _tb_azestcodiso;
		private string _tb_azestpariva;
		private Nullable<short> _tb_azcodrtac;
		private string _tb_aznrtipo;
		private Nullable<int> _tb_aznranid;
		private Nullable<int> _tb_aznranrf;
		private Nullable<short> _tb_codstatos;
		private string _tb_azesconc;
		private Nullable<DateTime> _tb_datascad;
		private string _tb_siglasoc;
		private Nullable<int> _tb_azcodabi;
		private Nullable<int> _tb_azcodcab;
		private string _tb_azrifriba;
		private string _tb_azcodcc;
		private Nullable<short> _tb_azcodcaf;
		private string _tb_azdichuni;
		private string _tb_flriccf;
		private Nullable<decimal> _tb_capdelco;
		private Nullable<decimal> _tb_capsotco;
		private Nullable<decimal> _tb_capverco;
		private Nullable<decimal> _tb_capvalaz;
		private Nullable<decimal> _tb_capnumaz;
		private Nullable<DateTime> _tb_dtulvcs;
		private Nullable<DateTime> _tb_dtulvat;
		private Nullable<DateTime> _tb_dtulvng;
		private Nullable<DateTime> _tb_dtulliqtri;
		private Nullable<DateTime> _tb_dtulcalamm;
		private Nullable<DateTime> _tb_dtulcontce;
		private Nullable<DateTime> _tb_dtulregce;
		private Nullable<int> _tb_pgulregce;
		/// <summary>
		/// Declared with the other fields, but no member in this code reads or sets it.
		/// </summary>
		private bool _IsNew;
		#endregion

		#region Metodi Statici di Classe
		/// <summary>
		/// Finds the row whose codditt equals par_codditt in the database named by idDb. The key is
		/// passed as object straight to AddWhereUguale, so any value that query accepts can be
		/// used. Returns the first element of the collection, or null when nothing matches, so
		/// callers must test for null before use.
		/// </summary>
		public static tabanaz GetByPk(Object par_codditt, string idDb)
		{
			tabanaz_Query q = new tabanaz_Query();
			// Exactly one equality condition is added, so a partial key cannot narrow the search
			// any further.
			q.AddWhereUguale("codditt", par_codditt);


			// When several rows share the key, the one returned depends on the order GetCollection
			// yields; only a unique codditt gives a stable result.
			tabanaz_Collection coll = q.GetCollection(idDb);
			if (coll.Count > 0)
				return coll[0];
			// A missing row is reported as null, not as an exception.
			return null;
		}

		/// <summary>
		/// Reads every row of tabanaz with no filter and no ordering. The whole result is held in
		/// memory in one collection.
		/// </summary>
		public static tabanaz_Collection GetAllCollection(string idDb)
		{
			// The command is created without a connection; GetByDataReader attaches one for idDb.
			SqlCommand cmd = new SqlCommand("SELECT * FROM tabanaz ");
			return GetByDataReader(cmd, idDb);
		}

		/// <summary>
		/// Runs cmd on a new connection for idDb and returns one tabanaz per row, in the order the
		/// reader delivers them. Any connection already set on cmd is replaced, so callers supply
		/// only the SQL text and parameters. An empty result gives an empty collection, never null.
		/// </summary>
		public static tabanaz_Collection GetByDataReader(SqlCommand cmd, string idDb)
		{
			tabanaz_Collection coll = new tabanaz_Collection();

			// The connection string comes from TnetSql.GetScringaconnessioneDbAlternativo(idDb),
			// so two calls with different idDb values can read from different databases.
			SqlConnection conn = new SqlConnection(TnetSql.GetScringaconnessioneDbAlternativo(idDb));
			SqlDataReader rdr=null;
			cmd.Connection = conn;
			// Open sits before the try. A connection failure therefore reaches the caller as the
			// original exception, not wrapped by the catch blocks below, and the finally block
			// does not run for it.
			conn.Open();
            // first is cleared on the first row, so the paging total is read at most once per
            // call.
            bool first = true;
			try
			{
				rdr = cmd.ExecuteReader();

				while (rdr.Read())
				{
                    if (first)
                    {
                        first = false;
                        try
                        {
                            // Paged queries can return a totaleRigheQuery column. When the column
                            // is absent, the indexer throws; when it holds something other than an
                            // int, the cast throws. In both cases the empty catch leaves
                            // TotaleRighePerPaginazione unchanged. For example, the SELECT * from
                            // GetAllCollection has no such column, so the total keeps its initial
                            // value.
                            coll.TotaleRighePerPaginazione = (int)rdr["totaleRigheQuery"];
                        }
                        catch
                        { }
                    }
					// Every row, the first included, is mapped by GetByReaderRow while the reader
					// is positioned on it, so the mapping must not advance the reader.
					coll.Add(GetByReaderRow(rdr));
				}

			}
			catch (SqlException ex)
			{
				// Both catch blocks rethrow a plain Exception that keeps the message and holds the
				// original as InnerException. A caller that wants SqlException details must look
				// at InnerException.
				throw new Exception(ex.Message, ex);
			}
			catch (Exception ex)
			{
				throw new Exception(ex.Message, ex);			
			}
			finally
			{
                // rdr is still null if ExecuteReader threw, so the null test keeps the finally
                // block from failing on its own.
                if (rdr != null && !rdr.IsClosed)
                    rdr.Close();
				// Close and Dispose run on both success and failure, so the connection opened
				// above is released before the method returns or rethrows.
				conn.Close();
                conn.Dispose();
            }
			// The collection is returned only after the reader and connection are closed; every
			// object in it was already filled from its row.
			return coll;
		}

		#endregion Metodi Statici di Classe

		#region properties

		/// <summary>
		/// Plain get/set pairs follow, one per column. Setters do no validation or conversion, so
		/// an over-long string or an out-of-range number is stored as given.
		/// </summary>
		public string codditt
		{
			get { return _codditt ; }
			set { _codditt = value; } 
		}

		/// <summary>
		/// A null here is kept as null; nothing in this class turns it into 0.
		/// </summary>
		public Nullable<short> tb_codanaz
		{
			get { return _tb_codanaz ; }
			set { _tb_codanaz = value; } 
		}

		public string tb_azrags1
		{
			get { return _tb_azrags1 ; }
			set { _tb_azrags1 = value; } 
		}

		public string tb_azrags2
		{
			get { return _tb_azrags2 ; }
			set { _tb_azrags2 = value; } 
		}

		public string tb_azindir
		{
			get { return _tb_azindir ; }
			set { _tb_azindir = value; } 
		}

		public string tb_azcap
		{
			get { return _tb_azcap ; }
			set { _tb_azcap = value; } 
		}

		public string tb_azcitta
		{
			get { return _tb_azcitta ; }
			set { _tb_azcitta = value; } 
		}

		public string tb_azprov
		{
			get { return _tb_azprov ; }
			set { _tb_azprov = value; } 
		}

		public string tb_azcodf
		{
			get { return _tb_azcodf ; }
			set { _tb_azcodf = value; } 
		}

		public string tb_azpiva
		{
			get { return _tb_azpiva ; }
			set { _tb_azpiva = value; } 
		}

		public Nullable<int> tb_mascli_1
		{
			get { return _tb_mascli_1 ; }
			set { _tb_mascli_1 = value; } 
		}

		public Nullable<int> tb_mascli_2
		{
			get { return _tb_mascli_2 ; }
			set { _tb_mascli_2 = value; } 
		}

		public Nullable<int> tb_mascli_3
		{
			get { return _tb_mascli_3 ; }
			set { _tb_mascli_3 = value; } 
		}

		public Nullable<int> tb_mascli_4
		{
			get { return _tb_mascli_4 ; }
			set { _tb_mascli_4 = value; } 
		}

		public Nullable<int> tb_mascli_5
		{
			get { return _tb_mascli_5 ; }
			set { _tb_mascli_5 = value; } 
		}

		public Nullable<int> tb_mascli_6
		{
			get { return _tb_mascli_6 ; }
			set { _tb_mascli_6 = value; } 
		}

		public Nullable<int> tb_mascli_7
		{
			get { return _tb_mascli_7 ; }
			set { _tb_mascli_7 = value; } 
		}

		public Nullable<int> tb_mascli_8
		{
			get { return _tb_mascli_8 ; }
			set { _tb_mascli_8 = value; } 
		}

		public Nullable<int> tb_mascli_9
		{
			get { return _tb_mascli_9 ; }
			set { _tb_mascli_9 = value; } 
		}

		public Nullable<int> tb_mascli_10
		{
			get { return _tb_mascli_10 ; }
			set { _tb_mascli_10 = value; } 
		}

		public Nullable<int> tb_masfor_1
		{
			get { return _tb_masfor_1 ; }
			set { _tb_masfor_1 = value; } 
		}

		public Nullable<int> tb_masfor_2
		{
			get { return _tb_masfor_2 ; }
			set { _tb_masfor_2 = value; } 
		}

		public Nullable<int> tb_masfor_3
		{
			get { return _tb_masfor_3 ; }
			set { _tb_masfor_3 = value; } 
		}

		public Nullable<int> tb_masfor_4
		{
			get { return _tb_masfor_4 ; }
			set { _tb_masfor_4 = value; } 
		}

		public Nullable<int> tb_masfor_5
		{
			get { return _tb_masfor_5 ; }
			set { _tb_masfor_5 = value; } 
		}

		public Nullable<int> tb_masfor_6
		{
			get { return _tb_masfor_6 ; }
			set { _tb_masfor_6 = value; } 
		}

		public Nullable<int> tb_masfor_7
		{
			get { return _tb_masfor_7 ; }
			set { _tb_masfor_7 = value; } 
		}

		public Nullable<int> tb_masfor_8
		{
			get { return _tb_masfor_8 ; }
			set { _tb_masfor_8 = value; } 
		}

		public Nullable<int> tb_masfor_9
		{
			get { return _tb_masfor_9 ; }
			set { _tb_masfor_9 = value; } 
		}

		public Nullable<int> tb_masfor_10
		{
			get { return _tb_masfor_10 ; }
			set { _tb_masfor_10 = value; } 
		}

		public Nullable<short> tb_mesech
		{
			get { return _tb_mesech ; }
			set { _tb_mesech = value; } 
		}

		public Nullable<decimal> tb_crediva
		{
			get { return _tb_crediva ; }
			set { _tb_crediva = value; } 
		}

		public string tb_uffiva
		{
			get { return _tb_uffiva ; }
			set { _tb_uffiva = value; } 
		}

		public Nullable<short> tb_escomp
		{
			get { return _tb_escomp ; }
			set { _tb_escomp = value; } 
		}

		public Nullable<short> tb_codatt
		{
			get { return _tb_codatt ; }
			set { _tb_codatt = value; } 
		}

		public string tb_mentri
		{
			get { return _tb_mentri ; }
			set { _tb_mentri = value; } 
		}

		/// <summary>
		/// Date of the row as a nullable DateTime; the tb_dtulliq_Str property below reads and
		/// writes the same field.
		/// </summary>
		public Nullable<DateTime> tb_dtulliq
		{
			get { return _tb_dtulliq ; }
			set { _tb_dtulliq = value; } 
		}
		/// <summary>
		/// String view of _tb_dtulliq. The getter formats through TnetConvert.ToDataString and the
		/// setter parses with TnetConvert.ToDatetimeOrNull. Assigning either this property or
		/// tb_dtulliq replaces the value seen by the other.
		/// </summary>
		public string tb_dtulliq_Str
		{
			get { return TnetConvert.ToDataString(_tb_dtulliq); }
			set { _tb_dtulliq = TnetConvert.ToDatetimeOrNull(value); } 
		}

		public Nullable<decimal> tb_plafond
		{
			get { return _tb_plafond ; }
			set { _tb_plafond = value; } 
		}

		public string tb_ventil
		{
			get { return _tb_ventil ; }
			set { _tb_ventil = value; } 
		}

		public Nullable<short> tb_aztmacq_1
		{
			get { return _tb_aztmacq_1 ; }
			set { _tb_aztmacq_1 = value; } 
		}

		public Nullable<short> tb_aztmacq_2
		{
			get { return _tb_aztmacq_2 ; }
			set { _tb_aztmacq_2 = value; } 
		}

		public Nullable<short> tb_aztmacq_3
		{
			get { return _tb_aztmacq_3 ; }
			set { _tb_aztmacq_3 = value; } 
		}

		public Nullable<short> tb_aztmacq_4
		{
			get { return _tb_aztmacq_4 ; }
			set { _tb_aztmacq_4 = value; } 
		}

		public Nullable<short> tb_aztmacq_5
		{
			get { return _tb_aztmacq_5 ; }
			set { _tb_aztmacq_5 = value; } 
		}

		public Nullable<short> tb_aztmacq_6
		{
			get { return _tb_aztmacq_6 ; }
			set { _tb_aztmacq_6 = value; } 
		}

		public Nullable<short> tb_aztmacq_7
		{
			get { return _tb_aztmacq_7 ; }
			set { _tb_aztmacq_7 = value; } 
		}

		public Nullable<short> tb_aztmacq_8
		{
			get { return _tb_aztmacq_8 ; }
			set { _tb_aztmacq_8 = value; } 
		}

		public Nullable<short> tb_aztmacq_9
		{
			get { return _tb_aztmacq_9 ; }
			set { _tb_aztmacq_9 = value; } 
		}

		public Nullable<DateTime> tb_dtullg
		{
			get { return _tb_dtullg ; }
			set { _tb_dtullg = value; } 
		}
		/// <summary>
		/// Same two-way string view, here over _tb_dtullg; the int fields tb_rgullg, tb_riullg and
		/// tb_pgullg are separate columns and are not touched by it.
		/// </summary>
		public string tb_dtullg_Str
		{
			get { return TnetConvert.ToDataString(_tb_dtullg); }
			set { _tb_dtullg = TnetConvert.ToDatetimeOrNull(value); } 
		}

		public Nullable<int> tb_rgullg
		{
			get { return _tb_rgullg ; }
			set { _tb_rgullg = value; } 
		}

		public Nullable<int> tb_riullg
		{
			get { return _tb_riullg ; }
			set { _tb_riullg = value; } 
		}

		public Nullable<decimal> tb_prdalg
		{
			get { return _tb_prdalg ; }
			set { _tb_prdalg = value; } 
		}

		public Nullable<decimal> tb_pravlg
		{
			get { return _tb_pravlg ; }
			set { _tb_pravlg = value; } 
		}

		public Nullable<DateTime> tb_dtulel
		{
			get { return _tb_dtulel ; }
			set { _tb_dtulel = value; } 
		}
		/// <summary>
		/// String twin of tb_dtulel, converting through TnetConvert in both directions on the
		/// single field _tb_dtulel.
		/// </summary>
		public string tb_dtulel_Str
		{
			get { return TnetConvert.ToDataString(_tb_dtulel); }
			set { _tb_dtulel = TnetConvert.ToDatetimeOrNull(value); } 
		}

		public Nullable<int> tb_rgulel
		{
			get { return _tb_rgulel ; }
			set { _tb_rgulel = value; } 
		}

		public Nullable<DateTime> tb_dtulgm
		{
			get { return _tb_dtulgm ; }
			set { _tb_dtulgm = value; } 
		}
		/// <summary>
		/// String twin of tb_dtulgm; the decimal fields that follow it are independent columns.
		/// </summary>
		public string tb_dtulgm_Str
		{
			get { return TnetConvert.ToDataString(_tb_dtulgm); }
			set { _tb_dtulgm = TnetConvert.ToDatetimeOrNull(value); } 
		}

		public Nullable<int> tb_riulgm
		{
			get { return _tb_riulgm ; }
			set { _tb_riulgm = value; } 
		}

		public Nullable<decimal> tb_prcagm
		{
			get { return _tb_prcagm ; }
			set { _tb_prcagm = value; } 
		}

		public Nullable<decimal> tb_prscgm
		{
			get { return _tb_prscgm ; }
			set { _tb_prscgm = value; } 
		}

		public Nullable<DateTime> tb_dtulap
		{
			get { return _tb_dtulap ; }
			set { _tb_dtulap = value; } 
		}
		/// <summary>
		/// String twin of tb_dtulap over _tb_dtulap.
		/// </summary>
		public string tb_dtulap_Str
		{
			get { return TnetConvert.ToDataString(_tb_dtulap); }
			set { _tb_dtulap = TnetConvert.ToDatetimeOrNull(value); } 
		}

		public Nullable<DateTime> tb_dtulst
		{
			get { return _tb_dtulst ; }
			set { _tb_dtulst = value; } 
		}
		/// <summary>
		/// String twin of tb_dtulst over _tb_dtulst.
		/// </summary>
		public string tb_dtulst_Str
		{
			get { return TnetConvert.ToDataString(_tb_dtulst); }
			set { _tb_dtulst = TnetConvert.ToDatetimeOrNull(value); } 
		}

		public Nullable<DateTime> tb_dtatsw
		{
			get { return _tb_dtatsw ; }
			set { _tb_dtatsw = value; } 
		}
		/// <summary>
		/// String twin of tb_dtatsw. Only the date is converted; the companion int tb_oratsw must
		/// be set on its own.
		/// </summary>
		public string tb_dtatsw_Str
		{
			get { return TnetConvert.ToDataString(_tb_dtatsw); }
			set { _tb_dtatsw = TnetConvert.ToDatetimeOrNull(value); } 
		}

		/// <summary>
		/// Int column stored next to tb_dtatsw; no property combines the two values.
		/// </summary>
		public Nullable<int> tb_oratsw
		{
			get { return _tb_oratsw ; }
			set { _tb_oratsw = value; } 
		}

		public Nullable<DateTime> tb_dtavsw
		{
			get { return _tb_dtavsw ; }
			set { _tb_dtavsw = value; } 
		}
		/// <summary>
		/// String twin of tb_dtavsw; as with tb_dtatsw, the int tb_oravsw is not touched by it.
		/// </summary>
		public string tb_dtavsw_Str
		{
			get { return TnetConvert.ToDataString(_tb_dtavsw); }
			set { _tb_dtavsw = TnetConvert.ToDatetimeOrNull(value); } 
		}

		public Nullable<int> tb_oravsw
		{
			get { return _tb_oravsw ; }
			set { _tb_oravsw = value; } 
		}

		public Nullable<DateTime> tb_dtulrv
		{
			get { return _tb_dtulrv ; }
			set { _tb_dtulrv = value; } 
		}
		/// <summary>
		/// String twin of tb_dtulrv over _tb_dtulrv.
		/// </summary>
		public string tb_dtulrv_Str
		{
			get { return TnetConvert.ToDataString(_tb_dtulrv); }
			set { _tb_dtulrv = TnetConvert.ToDatetimeOrNull(value); } 
		}

		public Nullable<DateTime> tb_dtulsv
		{
			get { return _tb_dtulsv ; }
			set { _tb_dtulsv = value; } 
		}
		/// <summary>
		/// String twin of tb_dtulsv over _tb_dtulsv.
		/// </summary>
		public string tb_dtulsv_Str
		{
			get { return TnetConvert.ToDataString(_tb_dtulsv); }
			set { _tb_dtulsv = TnetConvert.ToDatetimeOrNull(value); } 
		}

		public Nullable<decimal> tb_recuiva
		{
			get { return _tb_recuiva ; }
			set { _tb_recuiva = value; } 
		}

		public Nullable<decimal> tb_ac12iva
		{
			get { return _tb_ac12iva ; }
			set { _tb_ac12iva = value; } 
		}

		public Nullable<DateTime> tb_dtulrci
		{
			get { return _tb_dtulrci ; }
			set { _tb_dtulrci = value; } 
		}
		/// <summary>
		/// String twin of tb_dtulrci; the related int tb_rgulrci is a separate column.
		/// </summary>
		public string tb_dtulrci_Str
		{
			get { return TnetConvert.ToDataString(_tb_dtulrci); }
			set { _tb_dtulrci = TnetConvert.ToDatetimeOrNull(value); } 
		}

		public Nullable<DateTime> tb_dtulrcv
		{
			get { return _tb_dtulrcv ; }
			set { _tb_dtulrcv = value; } 
		}
		/// <summary>
		/// String twin of tb_dtulrcv; the related int tb_rgulrcv is a separate column.
		/// </summary>
		public string tb_dtulrcv_Str
		{
			get { return TnetConvert.ToDataString(_tb_dtulrcv); }
			set { _tb_dtulrcv = TnetConvert.ToDatetimeOrNull(value); } 
		}

		public Nullable<int> tb_rgulrci
		{
			get { return _tb_rgulrci ; }
			set { _tb_rgulrci = value; } 
		}

		public Nullable<int> tb_rgulrcv
		{
			get { return _tb_rgulrcv ; }
			set { _tb_rgulrcv = value; } 
		}

		public Nullable<DateTime> tb_dtulaca
		{
			get { return _tb_dtulaca ; }
			set { _tb_dtulaca = value; } 
		}
		/// <summary>
		/// String twin of tb_dtulaca over _tb_dtulaca.
		/// </summary>
		public string tb_dtulaca_Str
		{
			get { return TnetConvert.ToDataString(_tb_dtulaca); }
			set { _tb_dtulaca = TnetConvert.ToDatetimeOrNull(value); } 
		}

		public Nullable<DateTime> tb_datnasc
		{
			get { return _tb_datnasc ; }
			set { _tb_datnasc = value; } 
		}
		/// <summary>
		/// String twin of tb_datnasc. It converts only the date; tb_locnasc and tb_pronasc are
		/// plain strings with no conversion.
		/// </summary>
		public string tb_datnasc_Str
		{
			get { return TnetConvert.ToDataString(_tb_datnasc); }
			set { _tb_datnasc = TnetConvert.ToDatetimeOrNull(value); } 
		}

		public string tb_locnasc
		{
			get { return _tb_locnasc ; }
			set { _tb_locnasc = value; } 
		}

		public string tb_pronasc
		{
			get { return _tb_pronasc ; }
			set { _tb_pronasc = value; } 
		}

		public string tb_sesso
		{
			get { return _tb_sesso ; }
			set { _tb_sesso = value; } 
		}

		public string tb_perfis
		{
			get { return _tb_perfis ; }
			set { _tb_perfis = value; } 
		}

		public Nullable<short> tb_natura
		{
			get { return _tb_natura ; }
			set { _tb_natura = value; } 
		}

		public string tb_descatt
		{
			get { return _tb_descatt ; }
			set { _tb_descatt = value; } 
		}

		public Nullable<short> tb_subcdat
		{
			get { return _tb_subcdat ; }
			set { _tb_subcdat = value; } 
		}

		public Nullable<DateTime> tb_dtulppj
		{
			get { return _tb_dtulppj ; }
			set { _tb_dtulppj = value; } 
		}
		/// <summary>
		/// String twin of tb_dtulppj over _tb_dtulppj.
		/// </summary>
		public string tb_dtulppj_Str
		{
			get { return TnetConvert.ToDataString(_tb_dtulppj); }
			set { _tb_dtulppj = TnetConvert.ToDatetimeOrNull(value); } 
		}

		public Nullable<DateTime> tb_dtulmrp
		{
			get { return _tb_dtulmrp ; }
			set { _tb_dtulmrp = value; } 
		}
		/// <summary>
		/// String twin of tb_dtulmrp over _tb_dtulmrp.
		/// </summary>
		public string tb_dtulmrp_Str
		{
			get { return TnetConvert.ToDataString(_tb_dtulmrp); }
			set { _tb_dtulmrp = TnetConvert.ToDatetimeOrNull(value); } 
		}

		public Nullable<decimal> tb_plafond2
		{
			get { return _tb_plafond2 ; }
			set { _tb_plafond2 = value; } 
		}

		public Nullable<decimal> tb_plafond3
		{
			get { return _tb_plafond3 ; }
			set { _tb_plafond3 = value; } 
		}

		public Nullable<DateTime> tb_dtulplaf
		{
			get { return _tb_dtulplaf ; }
			set { _tb_dtulplaf = value; } 
		}
		/// <summary>
		/// String twin of tb_dtulplaf. The three tb_dtulplaf dates each have their own field and
		/// twin, and the decimals tb_plafond2 and tb_plafond3 are independent columns.
		/// </summary>
		public string tb_dtulplaf_Str
		{
			get { return TnetConvert.ToDataString(_tb_dtulplaf); }
			set { _tb_dtulplaf = TnetConvert.ToDatetimeOrNull(value); } 
		}

		public Nullable<DateTime> tb_dtulplaf2
		{
			get { return _tb_dtulplaf2 ; }
			set { _tb_dtulplaf2 = value; } 
		}
		/// <summary>
		/// String twin of tb_dtulplaf2 over _tb_dtulplaf2.
		/// </summary>
		public string tb_dtulplaf2_Str
		{
			get { return TnetConvert.ToDataString(_tb_dtulplaf2); }
			set { _tb_dtulplaf2 = TnetConvert.ToDatetimeOrNull(value); } 
		}

		public Nullable<DateTime> tb_dtulplaf3
		{
			get { return _tb_dtulplaf3 ; }
			set { _tb_dtulplaf3 = value; } 
		}
		/// <summary>
		/// String twin of tb_dtulplaf3 over _tb_dtulplaf3.
		/// </summary>
		public string tb_dtulplaf3_Str
		{
			get { return TnetConvert.ToDataString(_tb_dtulplaf3); }
			set { _tb_dtulplaf3 = TnetConvert.ToDatetimeOrNull(value); } 
		}

		public string tb_codattx
		{
			get { return _tb_codattx ; }
			set { _tb_codattx = value; } 
		}

		public string tb_multatt
		{
			get { return _tb_multatt ; }
			set { _tb_multatt = value; } 
		}

		public string tb_regautotr
		{
			get { return _tb_regautotr ; }
			set { _tb_regautotr = value; } 
		}

		public Nullable<decimal> tb_crivacomp
		{
			get { return _tb_crivacomp ; }
			set { _tb_crivacomp = value; } 
		}

		public Nullable<decimal> tb_crivacut
		{
			get { return _tb_crivacut ; }
			set { _tb_crivacut = value; } 
		}

		public Nullable<decimal> tb_crivacompa
		{
			get { return _tb_crivacompa ; }
			set { _tb_crivacompa = value; } 
		}

		public Nullable<decimal> tb_crivacuta
		{
			get { return _tb_crivacuta ; }
			set { _tb_crivacuta = value; } 
		}

		public string tb_intraper
		{
			get { return _tb_intraper ; }
			set { _tb_intraper = value; } 
		}

		public string tb_intraperacq
		{
			get { return _tb_intraperacq ; }
			set { _tb_intraperacq = value; } 
		}

		public string tb_azcodpcon
		{
			get { return _tb_azcodpcon ; }
			set { _tb_azcodpcon = value; } 
		}

		public Nullable<int> tb_azcodanag
		{
			get { return _tb_azcodanag ; }
			set { _tb_azcodanag = value; } 
		}

		public string tb_azgestscad
		{
			get { return _tb_azgestscad ; }
			set { _tb_azgestscad = value; } 
		}

		public Nullable<short> tb_azcodstud
		{
			get { return _tb_azcodstud ; }
			set { _tb_azcodstud = value; } 
		}

		public Nullable<short> tb_azcodgrua
		{
			get { return _tb_azcodgrua ; }
			set { _tb_azcodgrua = value; } 
		}

		public string tb_azstato
		{
			get { return _tb_azstato ; }
			set { _tb_azstato = value; } 
		}

		public string tb_azpersfg
		{
			get { return _tb_azpersfg ; }
			set { _tb_azpersfg = value; } 
		}

		public string tb_azprofes
		{
			get { return _tb_azprofes ; }
			set { _tb_azprofes = value; } 
		}

		public string tb_azcondom
		{
			get { return _tb_azcondom ; }
			set { _tb_azcondom = value; } 
		}

		public string tb_azcodcomu
		{
			get { return _tb_azcodcomu ; }
			set { _tb_azcodcomu = value; } 
		}

		/// <summary>
		/// The four tb_uldest... values are nullable ints, so null means a NULL column rather than
		/// 0.
		/// </summary>
		public Nullable<int> tb_uldestcorr
		{
			get { return _tb_uldestcorr ; }
			set { _tb_uldestcorr = value; } 
		}

		public Nullable<int> tb_uldestsedel
		{
			get { return _tb_uldestsedel ; }
			set { _tb_uldestsedel = value; } 
		}

		public Nullable<int> tb_uldestdomf
		{
			get { return _tb_uldestdomf ; }
			set { _tb_uldestdomf = value; } 
		}

		public Nullable<int> tb_uldestresan
		{
			get { return _tb_uldestresan ; }
			set { _tb_uldestresan = value; } 
		}

		public string tb_azsiglaric
		{
			get { return _tb_azsiglaric ; }
			set { _tb_azsiglaric = value; } 
		}

		public string tb_azcognome
		{
			get { return _tb_azcognome ; }
			set { _tb_azcognome = value; } 
		}

		/// <summary>
		/// Last property with an accessor. Fields declared above it, such as _tb_azcodcomn through
		/// _tb_pgulregce, have no property among these.
		/// </summary>
		public string tb_aznome
		{
			get { return _tb_aznome ; }
			set { _tb_aznome = value; } 
		}

		 
		 #endregion

	}
}
