using System;
using System.Data;
using System.Data.SqlClient;
using System.Text.RegularExpressions;


namespace DB
{
	/// <summary>
	/// Classe che rappresenta l'entità relativa alla tabella <code>cract</code>.
	/// <remarks>
	/// Tale classe espone una property per ogni campo della tabella <code>cract</code>.
	/// Espone inoltre una costante stringa per ogni campo della tabella <code>cract</code>
	/// che contiene il nome del campo.
	/// </remarks>
	/// </summary>
	public class cract : EntityGeneric
	{
	
		#region Fields
		private string 	 _codditt;
		private Int32? 	 _ca_codcrac;
		private Int32? 	 _ca_codlead;
		private Int32? 	 _ca_codoppo;
		private string 	 _ca_oggetto;
		private Int16? 	 _ca_codtaco;
		private Int16? 	 _ca_codsatc;
		private string 	 _ca_status;
		private Int32? 	 _ca_opinc;
		private string 	 _ca_note;
		private string 	 _ca_modoppo;
		private DateTime? 	 _ca_ultagg;
		private string 	 _ca_opnome;
		private DateTime? 	 _ca_dataes;
		private decimal? 	 _ca_oraes;
		private decimal? 	 _ca_tempes;
		private string 	 _ca_libstr1;
		private Int16? 	 _ca_libint1;
		private DateTime? 	 _ca_dataprev;
		private decimal? 	 _ca_oraprev;
		private Int32? 	 _ca_opincpr;
		private string 	 _ca_luogo;
		private string 	 _ca_altrep;
		private Int32? 	 _ca_opincpr2;
		private Int32? 	 _ca_opincpr3;
		private Int32? 	 _ca_opincpr4;
		private string 	 _ca_persona;
		private DateTime? 	 _ca_servdtua;
		private string 	 _ca_servdeleted;
		private Int32? 	 _ca_clircodcprov;
		private string 	 _ca_clirdeleted;
		private string 	 _ca_clirupdated;
		private DateTime? 	 _ca_clirdtua;
		private Int32? 	 _ca_opinc2;
		private Int32? 	 _ca_opinc3;
		private Int32? 	 _ca_opinc4;
		private decimal? 	 _ca_temppr;
		private string 	 _ca_opnomeinc;
		private string 	 _ca_tdtipork;
		private Int16? 	 _ca_tdanno;
		private string 	 _ca_tdserie;
		private Int32? 	 _ca_tdnumord;
		private Int32? 	 _ca_tdvers;
		private string 	 _ca_maimeetinv;
		#endregion
		#region Properties

		/// <summary>
		/// Nome fisico colonna: <code>codditt</code>.
		/// <br />Tipo: <code>VarChar</code>; Obbligatorio: <code>No</code>.
		///  PK
		/// </summary>
		public string codditt
		{
			get { return this._codditt; }
			set { this._codditt = value; }		
		}
		/// <summary>
		/// Nome fisico colonna: <code>ca_codcrac</code>.
		/// <br />Tipo: <code>Int</code>; Obbligatorio: <code>No</code>.
		///  PK
		/// </summary>
		public Int32? ca_codcrac
		{
			get { return this._ca_codcrac; }
			set { this._ca_codcrac = value; }		
		}
		/// <summary>
		/// Nome fisico colonna: <code>ca_codlead</code>.
		/// <br />Tipo: <code>Int</code>; Obbligatorio: <code>No</code>.
		/// <br />FK verso Table:leads, columns:la_codlead
		/// </summary>
		public Int32? ca_codlead
		{
			get { return this._ca_codlead; }
			set { this._ca_codlead = value; }		
		}
		/// <summary>
		/// Nome fisico colonna: <code>ca_codoppo</code>.
		/// <br />Tipo: <code>Int</code>; Obbligatorio: <code>No</code>.
		/// <br />FK verso Table:oppo, columns:op_codopp
		/// </summary>
		public Int32? ca_codoppo
		{
			get { return this._ca_codoppo; }
			set { this._ca_codoppo = value; }		
		}
		/// <summary>
		/// Nome fisico colonna: <code>ca_oggetto</code>.
		/// <br />Tipo: <code>VarChar</code>; Obbligatorio: <code>No</code>.
		/// </summary>
		public string ca_oggetto
		{
			get { return this._ca_oggetto; }
			set { this._ca_oggetto = value; }		
		}
		/// <summary>
		/// Nome fisico colonna: <code>ca_codtaco</code>.
		/// <br />Tipo: <code>SmallInt</code>; Obbligatorio: <code>No</code>.
		/// <br />FK verso Table:tbcrmcl, columns:TA_TABELLA= 'TIPO', TA_CODICE
		/// </summary>
		public Int16? ca_codtaco
		{
			get { return this._ca_codtaco; }
			set { this._ca_codtaco = value; }		
		}
		/// <summary>
		/// Nome fisico colonna: <code>ca_codsatc</code>.
		/// <br />Tipo: <code>SmallInt</code>; Obbligatorio: <code>No</code>.
		/// <br />FK verso Table:tbcrmcl, columns:TA_TABELLA= 'STAT', TA_CODICE
		/// </summary>
		public Int16? ca_codsatc
		{
			get { return this._ca_codsatc; }
			set { this._ca_codsatc = value; }		
		}
		/// <summary>
		/// Nome fisico colonna: <code>ca_status</code>.
		/// <br />Tipo: <code>VarChar</code>; Obbligatorio: <code>No</code>.
		/// </summary>
		public string ca_status
		{
			get { return this._ca_status; }
			set { this._ca_status = value; }		
		}
		/// <summary>
		/// Nome fisico colonna: <code>ca_opinc</code>.
		/// <br />Tipo: <code>Int</code>; Obbligatorio: <code>No</code>.
		/// <br />FK verso Table:timc, columns:CAT_CODICE
		/// </summary>
		public Int32? ca_opinc
		{
			get { return this._ca_opinc; }
			set { this._ca_opinc = value; }		
		}
		/// <summary>
		/// Nome fisico colonna: <code>ca_note</code>.
		/// <br />Tipo: <code>Text</code>; Obbligatorio: <code>No</code>.
		/// </summary>
		public string ca_note
		{
			get { return this._ca_note; }
			set { this._ca_note = value; }		
		}
		/// <summary>
		/// Nome fisico colonna: <code>ca_modoppo</code>.
		/// <br />Tipo: <code>VarChar</code>; Obbligatorio: <code>No</code>.
		/// </summary>
		public string ca_modoppo
		{
			get { return this._ca_modoppo; }
			set { this._ca_modoppo = value; }		
		}
		/// <summary>
		/// Nome fisico colonna: <code>ca_ultagg</code>.
		/// <br />Tipo: <code>DateTime</code>; Obbligatorio: <code>No</code>.
		/// </summary>
		public DateTime? ca_ultagg
		{
			get { return this._ca_ultagg; }
			set { this._ca_ultagg = value; }		
		}
		/// <summary>
		/// Nome fisico colonna: <code>ca_ultagg_Str</code>.
		/// <br />Tipo: <code>String</code>; Obbligatorio: <code>No</code>.
		/// </summary>
		public string ca_ultagg_Str
		{
			get { return TnetConvert.ToDataString(this._ca_ultagg); }
			set { this._ca_ultagg = TnetConvert.ToDatetimeOrNull(value); }		
		}
		/// <summary>
		/// Nome fisico colonna: <code>ca_opnome</code>.
		/// <br />Tipo: <code>VarChar</code>; Obbligatorio: <code>No</code>.
		/// </summary>
		public string ca_opnome
		{
			get { return this._ca_opnome; }
			set { this._ca_opnome = value; }		
		}
		/// <summary>
		/// Nome fisico colonna: <code>ca_dataes</code>.
		/// <br />Tipo: <code>DateTime</code>; Obbligatorio: <code>No</code>.
		/// </summary>
		public DateTime? ca_dataes
		{
			get { return this._ca_dataes; }
			set { this._ca_dataes = value; }		
		}
		/// <summary>
		/// Nome fisico colonna: <code>ca_dataes_Str</code>.
		/// <br />Tipo: <code>String</code>; Obbligatorio: <code>No</code>.
		/// </summary>
		public string ca_dataes_Str
		{
			get { return TnetConvert.ToDataString(this._ca_dataes); }
			set { this._ca_dataes = TnetConvert.ToDatetimeOrNull(value); }		
		}
		/// <summary>
		/// Nome fisico colonna: <code>ca_oraes</code>.
		/// <br />Tipo: <code>Float</code>; Obbligatorio: <code>No</code>.
		/// </summary>
		public decimal? ca_oraes
		{
			get { return this._ca_oraes; }
			set { this._ca_oraes = value; }		
		}
		/// <summary>
		/// Nome fisico colonna: <code>ca_tempes</code>.
		/// <br />Tipo: <code>Float</code>; Obbligatorio: <code>No</code>.
		/// </summary>
		public decimal? ca_tempes
		{
			get { return this._ca_tempes; }
			set { this._ca_tempes = value; }		
		}
		/// <summary>
		/// Nome fisico colonna: <code>ca_libstr1</code>.
		/// <br />Tipo: <code>VarChar</code>; Obbligatorio: <code>No</code>.
		/// </summary>
		public string ca_libstr1
		{
			get { return this._ca_libstr1; }
			set { this._ca_libstr1 = value; }		
		}
		/// <summary>
		/// Nome fisico colonna: <code>ca_libint1</code>.
		/// <br />Tipo: <code>SmallInt</code>; Obbligatorio: <code>No</code>.
		/// </summary>
		public Int16? ca_libint1
		{
			get { return this._ca_libint1; }
			set { this._ca_libint1 = value; }		
		}
		/// <summary>
		/// Nome fisico colonna: <code>ca_dataprev</code>.
		/// <br />Tipo: <code>DateTime</code>; Obbligatorio: <code>No</code>.
		/// </summary>
		public DateTime? ca_dataprev
		{
			get { return this._ca_dataprev; }
			set { this._ca_dataprev = value; }		
		}
		/// <summary>
		/// Nome fisico colonna: <code>ca_dataprev_Str</code>.
		/// <br />Tipo: <code>String</code>; Obbligatorio: <code>No</code>.
		/// </summary>
		public string ca_dataprev_Str
		{
			get { return TnetConvert.ToDataString(this._ca_dataprev); }
			set { this._ca_dataprev = TnetConvert.ToDatetimeOrNull(value); }		
		}
		/// <summary>
		/// Nome fisico colonna: <code>ca_oraprev</code>.
		/// <br />Tipo: <code>Float</code>; Obbligatorio: <code>No</code>.
		/// </summary>
		public decimal? ca_oraprev
		{
			get { return this._ca_oraprev; }
			set { this._ca_oraprev = value; }		
		}
		/// <summary>
		/// Nome fisico colonna: <code>ca_opincpr</code>.
		/// <br />Tipo: <code>Int</code>; Obbligatorio: <code>No</code>.
		/// <br />FK verso Table:timc, columns:CAT_CODICE
		/// </summary>
		public Int32? ca_opincpr
		{
			get { return this._ca_opincpr; }
			set { this._ca_opincpr = value; }		
		}
		/// <summary>
		/// Nome fisico colonna: <code>ca_luogo</code>.
		/// <br />Tipo: <code>VarChar</code>; Obbligatorio: <code>No</code>.
		/// </summary>
		public string ca_luogo
		{
			get { return this._ca_luogo; }
			set { this._ca_luogo = value; }		
		}
		/// <summary>
		/// Nome fisico colonna: <code>ca_altrep</code>.
		/// <br />Tipo: <code>VarChar</code>; Obbligatorio: <code>No</code>.
		/// </summary>
		public string ca_altrep
		{
			get { return this._ca_altrep; }
			set { this._ca_altrep = value; }		
		}
		/// <summary>
		/// Nome fisico colonna: <code>ca_opincpr2</code>.
		/// <br />Tipo: <code>Int</code>; Obbligatorio: <code>No</code>.
		/// <br />FK verso Table:timc, columns:CAT_CODICE
		/// </summary>
		public Int32? ca_opincpr2
		{
			get { return this._ca_opincpr2; }
			set { this._ca_opincpr2 = value; }		
		}
		/// <summary>
		/// Nome fisico colonna: <code>ca_opincpr3</code>.
		/// <br />Tipo: <code>Int</code>; Obbligatorio: <code>No</code>.
		/// <br />FK verso Table:timc, columns:CAT_CODICE
		/// </summary>
		public Int32? ca_opincpr3
		{
			get { return this._ca_opincpr3; }
			set { this._ca_opincpr3 = value; }		
		}
		/// <summary>
		/// Nome fisico colonna: <code>ca_opincpr4</code>.
		/// <br />Tipo: <code>Int</code>; Obbligatorio: <code>No</code>.
		/// <br />FK verso Table:timc, columns:CAT_CODICE
		/// </summary>
		public Int32? ca_opincpr4
		{
			get { return this._ca_opincpr4; }
			set { this._ca_opincpr4 = value; }		
		}
		/// <summary>
		/// Nome fisico colonna: <code>ca_persona</code>.
		/// <br />Tipo: <code>VarChar</code>; Obbligatorio: <code>No</code>.
		/// </summary>
		public string ca_persona
		{
			get { return this._ca_persona; }
			set { this._ca_persona = value; }		
		}
		/// <summary>
		/// Nome fisico colonna: <code>ca_servdtua</code>.
		/// <br />Tipo: <code>DateTime</code>; Obbligatorio: <code>No</code>.
		/// </summary>
		public DateTime? ca_servdtua
		{
			get { return this._ca_servdtua; }
			set { this._ca_servdtua = value; }		
		}
		/// <summary>
		/// Nome fisico colonna: <code>ca_servdtua_Str</code>.
		/// <br />Tipo: <code>String</code>; Obbligatorio: <code>No</code>.
		/// </summary>
		public string ca_servdtua_Str
		{
			get { return TnetConvert.ToDataString(this._ca_servdtua); }
			set { this._ca_servdtua = TnetConvert.ToDatetimeOrNull(value); }		
		}
		/// <summary>
		/// Nome fisico colonna: <code>ca_servdeleted</code>.
		/// <br />Tipo: <code>VarChar</code>; Obbligatorio: <code>No</code>.
		/// </summary>
		public string ca_servdeleted
		{
			get { return this._ca_servdeleted; }
			set { this._ca_servdeleted = value; }		
		}
		/// <summary>
		/// Nome fisico colonna: <code>ca_clircodcprov</code>.
		/// <br />Tipo: <code>Int</code>; Obbligatorio: <code>No</code>.
		/// </summary>
		public Int32? ca_clircodcprov
		{
			get { return this._ca_clircodcprov; }
			set { this._ca_clircodcprov = value; }		
		}
		/// <summary>
		/// Nome fisico colonna: <code>ca_clirdeleted</code>.
		/// <br />Tipo: <code>VarChar</code>; Obbligatorio: <code>No</code>.
		/// </summary>
		public string ca_clirdeleted
		{
			get { return this._ca_clirdeleted; }
			set { this._ca_clirdeleted = value; }		
		}
		/// <summary>
		/// Nome fisico colonna: <code>ca_clirupdated</code>.
		/// <br />Tipo: <code>VarChar</code>; Obbligatorio: <code>No</code>.
		/// </summary>
		public string ca_clirupdated
		{
			get { return this._ca_clirupdated; }
			set { this._ca_clirupdated = value; }		
		}
		/// <summary>
		/// Nome fisico colonna: <code>ca_clirdtua</code>.
		/// <br />Tipo: <code>DateTime</code>; Obbligatorio: <code>No</code>.
		/// </summary>
		public DateTime? ca_clirdtua
		{
			get { return this._ca_clirdtua; }
			set { this._ca_clirdtua = value; }		
		}
		/// <summary>
		/// Nome fisico colonna: <code>ca_clirdtua_Str</code>.
		/// <br />Tipo: <code>String</code>; Obbligatorio: <code>No</code>.
		/// </summary>
		public string ca_clirdtua_Str
		{
			get { return TnetConvert.ToDataString(this._ca_clirdtua); }
			set { this._ca_clirdtua = TnetConvert.ToDatetimeOrNull(value); }		
		}
		/// <summary>
		/// Nome fisico colonna: <code>ca_opinc2</code>.
		/// <br />Tipo: <code>Int</code>; Obbligatorio: <code>No</code>.
		/// <br />FK verso Table:timc, columns:CAT_CODICE
		/// </summary>
		public Int32? ca_opinc2
		{
			get { return this._ca_opinc2; }
			set { this._ca_opinc2 = value; }		
		}
		/// <summary>
		/// Nome fisico colonna: <code>ca_opinc3</code>.
		/// <br />Tipo: <code>Int</code>; Obbligatorio: <code>No</code>.
		/// <br />FK verso Table:timc, columns:CAT_CODICE
		/// </summary>
		public Int32? ca_opinc3
		{
			get { return this._ca_opinc3; }
			set { this._ca_opinc3 = value; }		
		}
		/// <summary>
		/// Nome fisico colonna: <code>ca_opinc4</code>.
		/// <br />Tipo: <code>Int</code>; Obbligatorio: <code>No</code>.
		/// <br />FK verso Table:timc, columns:CAT_CODICE
		/// </summary>
		public Int32? ca_opinc4
		{
			get { return this._ca_opinc4; }
			set { this._ca_opinc4 = value; }		
		}
		/// <summary>
		/// Nome fisico colonna: <code>ca_temppr</code>.
		/// <br />Tipo: <code>Float</code>; Obbligatorio: <code>No</code>.
		/// </summary>
		public decimal? ca_temppr
		{
			get { return this._ca_temppr; }
			set { this._ca_temppr = value; }		
		}
		/// <summary>
		/// Nome fisico colonna: <code>ca_opnomeinc</code>.
		/// <br />Tipo: <code>VarChar</code>; Obbligatorio: <code>No</code>.
		/// </summary>
		public string ca_opnomeinc
		{
			get { return this._ca_opnomeinc; }
			set { this._ca_opnomeinc = value; }		
		}
		/// <summary>
		/// Nome fisico colonna: <code>ca_tdtipork</code>.
		/// <br />Tipo: <code>VarChar</code>; Obbligatorio: <code>No</code>.
		/// </summary>
		public string ca_tdtipork
		{
			get { return this._ca_tdtipork; }
			set { this._ca_tdtipork = value; }		
		}
		/// <summary>
		/// Nome fisico colonna: <code>ca_tdanno</code>.
		/// <br />Tipo: <code>SmallInt</code>; Obbligatorio: <code>No</code>.
		/// </summary>
		public Int16? ca_tdanno
		{
			get { return this._ca_tdanno; }
			set { this._ca_tdanno = value; }		
		}
		/// <summary>
		/// Nome fisico colonna: <code>ca_tdserie</code>.
		/// <br />Tipo: <code>VarChar</code>; Obbligatorio: <code>No</code>.
		/// </summary>
		public string ca_tdserie
		{
			get { return this._ca_tdserie; }
			set { this._ca_tdserie = value; }		
		}
		/// <summary>
		/// Nome fisico colonna: <code>ca_tdnumord</code>.
		/// <br />Tipo: <code>Int</code>; Obbligatorio: <code>No</code>.
		/// </summary>
		public Int32? ca_tdnumord
		{
			get { return this._ca_tdnumord; }
			set { this._ca_tdnumord = value; }		
		}
		/// <summary>
		/// Nome fisico colonna: <code>ca_tdvers</code>.
		/// <br />Tipo: <code>Int</code>; Obbligatorio: <code>No</code>.
		/// <br />FK verso Table:doctes, columns:dt_versione
		/// </summary>
		public Int32? ca_tdvers
		{
			get { return this._ca_tdvers; }
			set { this._ca_tdvers = value; }		
		}
		/// <summary>
		/// Nome fisico colonna: <code>ca_maimeetinv</code>.
		/// <br />Tipo: <code>VarChar</code>; Obbligatorio: <code>No</code>.
		/// </summary>
		public string ca_maimeetinv
		{
			get { return this._ca_maimeetinv; }
			set { this._ca_maimeetinv = value; }		
		}
		#region NN_ "Not Null" get-properties
		/// <summary>
		/// Campo <code>ca_codcrac</code>, 
		///	Tipo: <code>Int</code>.
		///	Converte il valore di rilevazione in <code>Int32</code>
		///	con <code>0</code> (zero) in caso di errore o dato
		///	Null.
		/// </summary>
		public Int32 NN_ca_codcrac
		{
			get 
			{
				try
				{
					return Convert.ToInt32(this._ca_codcrac);
				}
				catch { return 0; }
			}
		}
		/// <summary>
		/// Campo <code>ca_codlead</code>, 
		///	Tipo: <code>Int</code>.
		///	Converte il valore di rilevazione in <code>Int32</code>
		///	con <code>0</code> (zero) in caso di errore o dato
		///	Null.
		/// </summary>
		public Int32 NN_ca_codlead
		{
			get 
			{
				try
				{
					return Convert.ToInt32(this._ca_codlead);
				}
				catch { return 0; }
			}
		}
		/// <summary>
		/// Campo <code>ca_codoppo</code>, 
		///	Tipo: <code>Int</code>.
		///	Converte il valore di rilevazione in <code>Int32</code>
		///	con <code>0</code> (zero) in caso di errore o dato
		///	Null.
		/// </summary>
		public Int32 NN_ca_codoppo
		{
			get 
			{
				try
				{
					return Convert.ToInt32(this._ca_codoppo);
				}
				catch { return 0; }
			}
		}
		/// <summary>
		/// Campo <code>ca_codtaco</code>, 
		///	Tipo: <code>SmallInt</code>.
		///	Converte il valore di rilevazione in <code>Int16</code>
		///	con <code>0</code> (zero) in caso di errore o dato
		///	Null.
		/// </summary>
		public Int16 NN_ca_codtaco
		{
			get 
			{
				try
				{
					return Convert.ToInt16(this._ca_codtaco);
				}
				catch { return 0; }
			}
		}
		/// <summary>
		/// Campo <code>ca_codsatc</code>, 
		///	Tipo: <code>SmallInt</code>.
		///	Converte il valore di rilevazione in <code>Int16</code>
		///	con <code>0</code> (zero) in caso di errore o dato
		///	Null.
		/// </summary>
		public Int16 NN_ca_codsatc
		{
			get 
			{
				try
				{
					return Convert.ToInt16(this._ca_codsatc);
				}
				catch { return 0; }
			}
		}
		/// <summary>
		/// Campo <code>ca_opinc</code>, 
		///	Tipo: <code>Int</code>.
		///	Converte il valore di rilevazione in <code>Int32</code>
		///	con <code>0</code> (zero) in caso di errore o dato
		///	Null.
		/// </summary>
		public Int32 NN_ca_opinc
		{
			get 
			{
				try
				{
					return Convert.ToInt32(this._ca_opinc);
				}
				catch { return 0; }
			}
		}
		/// <summary>
		/// Campo <code>ca_ultagg</code>, 
		///	Tipo: <code>DateTime</code>.
		///	Converte il valore di rilevazione in <code>DateTime</code>
		///	con <code>1900-01-01</code> in caso di errore o dato
		///	Null.
		/// </summary>
		public DateTime NN_ca_ultagg
		{
			get 
			{
				try
				{
					return Convert.ToDateTime(this._ca_ultagg);
				}
				catch { return new DateTime(1900,1,1); }
			}
		}
		/// <summary>
		/// Campo <code>ca_dataes</code>, 
		///	Tipo: <code>DateTime</code>.
		///	Converte il valore di rilevazione in <code>DateTime</code>
		///	con <code>1900-01-01</code> in caso di errore o dato
		///	Null.
		/// </summary>
		public DateTime NN_ca_dataes
		{
			get 
			{
				try
				{
					return Convert.ToDateTime(this._ca_dataes);
				}
				catch { return new DateTime(1900,1,1); }
			}
		}
		/// <summary>
		/// Campo <code>ca_oraes</code>, 
		///	Tipo: <code>Float</code>.
		///	Converte il valore di rilevazione in <code>Decimal</code>
		///	con <code>0</code> (zero) in caso di errore o dato
		///	Null.
		/// </summary>
		public decimal NN_ca_oraes
		{
			get 
			{
				try
				{
					return Convert.ToDecimal(this._ca_oraes);
				}
				catch { return 0; }
			}
		}
		/// <summary>
		/// Campo <code>ca_tempes</code>, 
		///	Tipo: <code>Float</code>.
		///	Converte il valore di rilevazione in <code>Decimal</code>
		///	con <code>0</code> (zero) in caso di errore o dato
		///	Null.
		/// </summary>
		public decimal NN_ca_tempes
		{
			get 
			{
				try
				{
					return Convert.ToDecimal(this._ca_tempes);
				}
				catch { return 0; }
			}
		}
		/// <summary>
		/// Campo <code>ca_libint1</code>, 
		///	Tipo: <code>SmallInt</code>.
		///	Converte il valore di rilevazione in <code>Int16</code>
		///	con <code>0</code> (zero) in caso di errore o dato
		///	Null.
		/// </summary>
		public Int16 NN_ca_libint1
		{
			get 
			{
				try
				{
					return Convert.ToInt16(this._ca_libint1);
				}
				catch { return 0; }
			}
		}
		/// <summary>
		/// Campo <code>ca_dataprev</code>, 
		///	Tipo: <code>DateTime</code>.
		///	Converte il valore di rilevazione in <code>DateTime</code>
		///	con <code>1900-01-01</code> in caso di errore o dato
		///	Null.
		/// </summary>
		public DateTime NN_ca_dataprev
		{
			get 
			{
				try
				{
					return Convert.ToDateTime(this._ca_dataprev);
				}
				catch { return new DateTime(1900,1,1); }
			}
		}
		/// <summary>
		/// Campo <code>ca_oraprev</code>, 
		///	Tipo: <code>Float</code>.
		///	Converte il valore di rilevazione in <code>Decimal</code>
		///	con <code>0</code> (zero) in caso di errore o dato
		///	Null.
		/// </summary>
		public decimal NN_ca_oraprev
		{
			get 
			{
				try
				{
					return Convert.ToDecimal(this._ca_oraprev);
				}
				catch { return 0; }
			}
		}
		/// <summary>
		/// Campo <code>ca_opincpr</code>, 
		///	Tipo: <code>Int</code>.
		///	Converte il valore di rilevazione in <code>Int32</code>
		///	con <code>0</code> (zero) in caso di errore o dato
		///	Null.
		/// </summary>
		public Int32 NN_ca_opincpr
		{
			get 
			{
				try
				{
					return Convert.ToInt32(this._ca_opincpr);
				}
				catch { return 0; }
			}
		}
		/// <summary>
		/// Campo <code>ca_opincpr2</code>, 
		///	Tipo: <code>Int</code>.
		///	Converte il valore di rilevazione in <code>Int32</code>
		///	con <code>0</code> (zero) in caso di errore o dato
		///	Null.
		/// </summary>
		public Int32 NN_ca_opincpr2
		{
			get 
			{
				try
				{
					return Convert.ToInt32(this._ca_opincpr2);
				}
				catch { return 0; }
			}
		}
		/// <summary>
		/// Campo <code>ca_opincpr3</code>, 
		///	Tipo: <code>Int</code>.
		///	Converte il valore di rilevazione in <code>Int32</code>
		///	con <code>0</code> (zero) in caso di errore o dato
		///	Null.
		/// </summary>
		public Int32 NN_ca_opincpr3
		{
			get 
			{
				try
				{
					return Convert.ToInt32(this._ca_opincpr3);
				}
				catch { return 0; }
			}
		}
		/// <summary>
		/// Campo <code>ca_opincpr4</code>, 
		///	Tipo: <code>Int</code>.
		///	Converte il valore di rilevazione in <code>Int32</code>
		///	con <code>0</code> (zero) in caso di errore o dato
		///	Null.
		/// </summary>
		public Int32 NN_ca_opincpr4
		{
			get 
			{
				try
				{
					return Convert.ToInt32(this._ca_opincpr4);
				}
				catch { return 0; }
			}
		}
		/// <summary>
		/// Campo <code>ca_servdtua</code>, 
		///	Tipo: <code>DateTime</code>.
		///	Converte il valore di rilevazione in <code>DateTime</code>
		///	con <code>1900-01-01</code> in caso di errore o dato
		///	Null.
		/// </summary>
		public DateTime NN_ca_servdtua
		{
			get 
			{
				try
				{
					return Convert.ToDateTime(this._ca_servdtua);
				}
				catch { return new DateTime(1900,1,1); }
			}
		}
		/// <summary>
		/// Campo <code>ca_clircodcprov</code>, 
		///	Tipo: <code>Int</code>.
		///	Converte il valore di rilevazione in <code>Int32</code>
		///	con <code>0</code> (zero) in caso di errore o dato
		///	Null.
		/// </summary>
		public Int32 NN_ca_clircodcprov
		{
			get 
			{
				try
				{
					return Convert.ToInt32(this._ca_clircodcprov);
				}
				catch { return 0; }
			}
		}
		/// <summary>
		/// Campo <code>ca_clirdtua</code>, 
		///	Tipo: <code>DateTime</code>.
		///	Converte il valore di rilevazione in <code>DateTime</code>
		///	con <code>1900-01-01</code> in caso di errore o dato
		///	Null.
		/// </summary>
		public DateTime NN_ca_clirdtua
		{
			get 
			{
				try
				{
					return Convert.ToDateTime(this._ca_clirdtua);
				}
				catch { return new DateTime(1900,1,1); }
			}
		}
		/// <summary>
		/// Campo <code>ca_opinc2</code>, 
		///	Tipo: <code>Int</code>.
		///	Converte il valore di rilevazione in <code>Int32</code>
		///	con <code>0</code> (zero) in caso di errore o dato
		///	Null.
		/// </summary>
		public Int32 NN_ca_opinc2
		{
			get 
			{
				try
				{
					return Convert.ToInt32(this._ca_opinc2);
				}
				catch { return 0; }
			}
		}
		/// <summary>
		/// Campo <code>ca_opinc3</code>, 
		///	Tipo: <code>Int</code>.
		///	Converte il valore di rilevazione in <code>Int32</code>
		///	con <code>0</code> (zero) in caso di errore o dato
		///	Null.
		/// </summary>
		public Int32 NN_ca_opinc3
		{
			get 
			{
				try
				{
					return Convert.ToInt32(this._ca_opinc3);
				}
				catch { return 0; }
			}
		}
		/// <summary>
		/// Campo <code>ca_opinc4</code>, 
		///	Tipo: <code>Int</code>.
		///	Converte il valore di rilevazione in <code>Int32</code>
		///	con <code>0</code> (zero) in caso di errore o dato
		///	Null.
		/// </summary>
		public Int32 NN_ca_opinc4
		{
			get 
			{
				try
				{
					return Convert.ToInt32(this._ca_opinc4);
				}
				catch { return 0; }
			}
		}
		/// <summary>
		/// Campo <code>ca_temppr</code>, 
		///	Tipo: <code>Float</code>.
		///	Converte il valore di rilevazione in <code>Decimal</code>
		///	con <code>0</code> (zero) in caso di errore o dato
		///	Null.
		/// </summary>
		public decimal NN_ca_temppr
		{
			get 
			{
				try
				{
					return Convert.ToDecimal(this._ca_temppr);
				}
				catch { return 0; }
			}
		}
		/// <summary>
		/// Campo <code>ca_tdanno</code>, 
		///	Tipo: <code>SmallInt</code>.
		///	Converte il valore di rilevazione in <code>Int16</code>
		///	con <code>0</code> (zero) in caso di errore o dato
		///	Null.
		/// </summary>
		public Int16 NN_ca_tdanno
		{
			get 
			{
				try
				{
					return Convert.ToInt16(this._ca_tdanno);
				}
				catch { return 0; }
			}
		}
		/// <summary>
		/// Campo <code>ca_tdnumord</code>, 
		///	Tipo: <code>Int</code>.
		///	Converte il valore di rilevazione in <code>Int32</code>
		///	con <code>0</code> (zero) in caso di errore o dato
		///	Null.
		/// </summary>
		public Int32 NN_ca_tdnumord
		{
			get 
			{
				try
				{
					return Convert.ToInt32(this._ca_tdnumord);
				}
				catch { return 0; }
			}
		}
		/// <summary>
		/// Campo <code>ca_tdvers</code>, 
		///	Tipo: <code>Int</code>.
		///	Converte il valore di rilevazione in <code>Int32</code>
		///	con <code>0</code> (zero) in caso di errore o dato
		///	Null.
		/// </summary>
		public Int32 NN_ca_tdvers
		{
			get 
			{
				try
				{
					return Convert.ToInt32(this._ca_tdvers);
				}
				catch { return 0; }
			}
		}
		#endregion
		#endregion
		#region Variabili di stato
		private bool _IsNew;
		/// <summary>
		/// Indica se l'entity rappresenta un record non ancora presente su database.
		/// </summary>
		public bool IsNew
		{
			get { return this._IsNew; }
			set { this._IsNew = value; }
		}
		#endregion
		#region constructors
		/// <summary>
		/// Inizializza una nuova istanza di <see cref="cract"/>.
		/// </summary>
		public cract()
		{
			_IsNew = true;
			this.ca_codlead = 0;
			this.ca_codoppo = 0;
			this.ca_oggetto = " ";
			this.ca_codtaco = 0;
			this.ca_codsatc = 0;
			this.ca_status = "E";
			this.ca_opinc = 0;
			this.ca_modoppo = " ";
			this.ca_oraes = 0;
			this.ca_tempes = 0;
			this.ca_libint1 = 0;
			this.ca_oraprev = 0;
			this.ca_opincpr = 0;
			this.ca_opincpr2 = 0;
			this.ca_opincpr3 = 0;
			this.ca_opincpr4 = 0;
			this.ca_servdeleted = "N";
			this.ca_clircodcprov = 0;
			this.ca_clirdeleted = "N";
			this.ca_clirupdated = "N";
			this.ca_opinc2 = 0;
			this.ca_opinc3 = 0;
			this.ca_opinc4 = 0;
			this.ca_temppr = 0;
			this.ca_opnomeinc = " ";
			this.ca_tdtipork = "!";
			this.ca_tdanno = 0;
			this.ca_tdserie = " ";
			this.ca_tdnumord = 0;
			this.ca_tdvers = 0;
			this.ca_maimeetinv = "N";
		}
		#endregion
		#region GetByReaderRow
		private static cract GetByReaderRow(SqlDataReader rd)
		{
			cract rivalue = new cract();
			if(rd["codditt"] != DBNull.Value)
				rivalue.codditt = Convert.ToString(rd["codditt"]);
			if(rd["ca_codcrac"] != DBNull.Value)
				rivalue.ca_codcrac = Convert.ToInt32(rd["ca_codcrac"]);
			if(rd["ca_codlead"] != DBNull.Value)
				rivalue.ca_codlead = Convert.ToInt32(rd["ca_codlead"]);
			if(rd["ca_codoppo"] != DBNull.Value)
				rivalue.ca_codoppo = Convert.ToInt32(rd["ca_codoppo"]);
			if(rd["ca_oggetto"] != DBNull.Value)
				rivalue.ca_oggetto = Convert.ToString(rd["ca_oggetto"]);
			if(rd["ca_codtaco"] != DBNull.Value)
				rivalue.ca_codtaco = Convert.ToInt16(rd["ca_codtaco"]);
			if(rd["ca_codsatc"] != DBNull.Value)
				rivalue.ca_codsatc = Convert.ToInt16(rd["ca_codsatc"]);
			if(rd["ca_status"] != DBNull.Value)
				rivalue.ca_status = Convert.ToString(rd["ca_status"]);
			if(rd["ca_opinc"] != DBNull.Value)
				rivalue.ca_opinc = Convert.ToInt32(rd["ca_opinc"]);
			if(rd["ca_note"] != DBNull.Value)
				rivalue.ca_note = Convert.ToString(rd["ca_note"]);
			if(rd["ca_modoppo"] != DBNull.Value)
				rivalue.ca_modoppo = Convert.ToString(rd["ca_modoppo"]);
			if(rd["ca_ultagg"] != DBNull.Value)
				rivalue.ca_ultagg = Convert.ToDateTime(rd["ca_ultagg"]);
			if(rd["ca_opnome"] != DBNull.Value)
				rivalue.ca_opnome = Convert.ToString(rd["ca_opnome"]);
			if(rd["ca_dataes"] != DBNull.Value)
				rivalue.ca_dataes = Convert.ToDateTime(rd["ca_dataes"]);
			if(rd["ca_oraes"] != DBNull.Value)
				rivalue.ca_oraes = Convert.ToDecimal(rd["ca_oraes"]);
			if(rd["ca_tempes"] != DBNull.Value)
				rivalue.ca_tempes = Convert.ToDecimal(rd["ca_tempes"]);
			if(rd["ca_libstr1"] != DBNull.Value)
				rivalue.ca_libstr1 = Convert.ToString(rd["ca_libstr1"]);
			if(rd["ca_libint1"] != DBNull.Value)
				rivalue.ca_libint1 = Convert.ToInt16(rd["ca_libint1"]);
			if(rd["ca_dataprev"] != DBNull.Value)
				rivalue.ca_dataprev = Convert.ToDateTime(rd["ca_dataprev"]);
			if(rd["ca_oraprev"] != DBNull.Value)
				rivalue.ca_oraprev = Convert.ToDecimal(rd["ca_oraprev"]);
			if(rd["ca_opincpr"] != DBNull.Value)
				rivalue.ca_opincpr = Convert.ToInt32(rd["ca_opincpr"]);
			if(rd["ca_luogo"] != DBNull.Value)
				rivalue.ca_luogo = Convert.ToString(rd["ca_luogo"]);
			if(rd["ca_altrep"] != DBNull.Value)
				rivalue.ca_altrep = Convert.ToString(rd["ca_altrep"]);
			if(rd["ca_opincpr2"] != DBNull.Value)
				rivalue.ca_opincpr2 = Convert.ToInt32(rd["ca_opincpr2"]);
			if(rd["ca_opincpr3"] != DBNull.Value)
				rivalue.ca_opincpr3 = Convert.ToInt32(rd["ca_opincpr3"]);
			if(rd["ca_opincpr4"] != DBNull.Value)
				rivalue.ca_opincpr4 = Convert.ToInt32(rd["ca_opincpr4"]);
			if(rd["ca_persona"] != DBNull.Value)
				rivalue.ca_persona = Convert.ToString(rd["ca_persona"]);
			if(rd["ca_servdtua"] != DBNull.Value)
				rivalue.ca_servdtua = Convert.ToDateTime(rd["ca_servdtua"]);
			if(rd["ca_servdeleted"] != DBNull.Value)
				rivalue.ca_servdeleted = Convert.ToString(rd["ca_servdeleted"]);
			if(rd["ca_clircodcprov"] != DBNull.Value)
				rivalue.ca_clircodcprov = Convert.ToInt32(rd["ca_clircodcprov"]);
			if(rd["ca_clirdeleted"] != DBNull.Value)
				rivalue.ca_clirdeleted = Convert.ToString(rd["ca_clirdeleted"]);
			if(rd["ca_clirupdated"] != DBNull.Value)
				rivalue.ca_clirupdated = Convert.ToString(rd["ca_clirupdated"]);
			if(rd["ca_clirdtua"] != DBNull.Value)
				rivalue.ca_clirdtua = Convert.ToDateTime(rd["ca_clirdtua"]);
			if(rd["ca_opinc2"] != DBNull.Value)
				rivalue.ca_opinc2 = Convert.ToInt32(rd["ca_opinc2"]);
			if(rd["ca_opinc3"] != DBNull.Value)
				rivalue.ca_opinc3 = Convert.ToInt32(rd["ca_opinc3"]);
			if(rd["ca_opinc4"] != DBNull.Value)
				rivalue.ca_opinc4 = Convert.ToInt32(rd["ca_opinc4"]);
			if(rd["ca_temppr"] != DBNull.Value)
				rivalue.ca_temppr = Convert.ToDecimal(rd["ca_temppr"]);
			if(rd["ca_opnomeinc"] != DBNull.Value)
				rivalue.ca_opnomeinc = Convert.ToString(rd["ca_opnomeinc"]);
			if(rd["ca_tdtipork"] != DBNull.Value)
				rivalue.ca_tdtipork = Convert.ToString(rd["ca_tdtipork"]);
			if(rd["ca_tdanno"] != DBNull.Value)
				rivalue.ca_tdanno = Convert.ToInt16(rd["ca_tdanno"]);
			if(rd["ca_tdserie"] != DBNull.Value)
				rivalue.ca_tdserie = Convert.ToString(rd["ca_tdserie"]);
			if(rd["ca_tdnumord"] != DBNull.Value)
				rivalue.ca_tdnumord = Convert.ToInt32(rd["ca_tdnumord"]);
			if(rd["ca_tdvers"] != DBNull.Value)
				rivalue.ca_tdvers = Convert.ToInt32(rd["ca_tdvers"]);
			if(rd["ca_maimeetinv"] != DBNull.Value)
				rivalue.ca_maimeetinv = Convert.ToString(rd["ca_maimeetinv"]);
			rivalue.IsNew = false;
			return rivalue;
		}
		#endregion
		#region gets shortcuts
		/// <summary>
		/// Permette di ottenere la collection di <see cref="cract"/> popolata
		/// da tutti i record presenti su database e apparteneti alla tabella <code>cract.</code>
		/// </summary>
		public static cract_Collection GetAllCollection()
		{
			return GetByDataReader(new SqlCommand("SELECT * FROM cract "));
		}

		/// <summary>
		/// Permette di ottenere la collection di <see cref="cract"/> popolata
		/// da tutti i record presenti su database e apparteneti alla tabella <code>cract</code>.
		/// ORDINATO
		/// </summary>
		public static cract_Collection GetAllCollection_Ord(string ColsOrder)
		{
			return GetByDataReader(new SqlCommand("SELECT * FROM cract ORDER BY " + ControllaOrdinamento(ColsOrder) + " "));
		}

		/// <summary>
		/// Permette di ottenere la DataTable <see cref="cract"/> popolata
		/// da tutti i record presenti su database e apparteneti alla tabella <code>cract</code>.
		/// </summary>
		public static DataTable GetAllDatatable()
		{
			return TnetSql.ExecuteReader("SELECT * FROM cract");
		}
		
		/// <summary>
		/// Permette di ottenere la collection di <see cref="cract"/> popolata
		/// da tutti i record presenti su database e apparteneti alla tabella <code>cract</code>.
		/// ORDINATO
		/// </summary>
		public static DataTable GetAllDatatable_Ord(string ColsOrder)
		{
			return TnetSql.ExecuteReader("SELECT * FROM cract ORDER BY " + ControllaOrdinamento(ColsOrder) + " ");
		}

		/// <summary>
		/// Accetta solo un elenco di nomi di colonna, ciascuno seguito facoltativamente da ASC o DESC.
		/// </summary>
		private static string ControllaOrdinamento(string ColsOrder)
		{
			if (!string.IsNullOrEmpty(ColsOrder)
				&& !Regex.IsMatch(ColsOrder, @"^\s*[\w\.\[\]]+(\s+(ASC|DESC))?\s*(,\s*[\w\.\[\]]+(\s+(ASC|DESC))?\s*)*$", RegexOptions.IgnoreCase))
				throw new ArgumentException("Ordinamento non valido", "ColsOrder");
			return ColsOrder;
		}

		#endregion gets shortcuts
		#region GetByDataReader
		/// <summary>
		/// Permette di ottenere la collection di <see cref="cract"/> popolata
		/// dalla query passata in argomento; la query va confezionata con tutti
		/// i campi della tabella cract, in caso contrario il costruttore
		/// <see cref="cract"/> provoverà a interrogare campi non esistenti.
		/// </summary>
		public static cract_Collection GetByDataReader(SqlCommand cmd)
		{
			cract_Collection rivalue = new cract_Collection();
			SqlConnection cn = new SqlConnection(TnetSql.ConnectionString);
			SqlDataReader dataR = null;
			cmd.Connection = cn;
			cn.Open();
			bool RicercaTotaleRighe = true;
			try
			{
				dataR = cmd.ExecuteReader();
				while (dataR.Read())
				{

					if (RicercaTotaleRighe)
					{
						RicercaTotaleRighe = false;
						try 
						{ 
							rivalue.TotaleRighePerPaginazione = (int) dataR["totaleRigheQuery"];
						}
						catch {}
					}
					rivalue.Add(GetByReaderRow(dataR));
				}
			}
			catch (SqlException sqlEx)
			{
				throw new Exception(sqlEx.Message, sqlEx);
			}
			catch (Exception Ex)
			{
				throw new Exception(Ex.Message, Ex);
			}
			finally
			{
				if (dataR != null && !dataR.IsClosed)
					dataR.Close();
				cn.Close();
				cn.Dispose();
			}
			return rivalue;
		}

		/// <summary>
		/// Come <see cref="GetByDataReader(SqlCommand)"/>, ma esegue la query
		/// sul database alternativo identificato da <paramref name="idDb"/>.
		/// </summary>
		public static cract_Collection GetByDataReader(SqlCommand cmd, string idDb)
		{
			cract_Collection elenco = new cract_Collection();
			SqlConnection conn = new SqlConnection(TnetSql.GetScringaconnessioneDbAlternativo(idDb));
			SqlDataReader reader = null;
			cmd.Connection = conn;
			conn.Open();
			bool primaRiga = true;
			try
			{
				reader = cmd.ExecuteReader();
				while (reader.Read())
				{
					if (primaRiga)
					{
						primaRiga = false;
						try
						{
							elenco.TotaleRighePerPaginazione = (int) reader["totaleRigheQuery"];
						}
						catch {}
					}
					elenco.Add(GetByReaderRow(reader));
				}
			}
			catch (Exception ex)
			{
				throw new Exception(ex.Message, ex);
			}
			finally
			{
				if (reader != null && !reader.IsClosed)
					reader.Close();
				conn.Close();
				conn.Dispose();
			}
			return elenco;
		}

		#endregion GetByDataReader
		#region GetByPk
		/// <summary>
		/// Restituisce un'entity di tipo <see cref="cract"/> in base
		/// alla PK passata.
		/// </summary>
		/// <returns>
		/// Istanza di <see cref="cract"/>. In caso non trovi corrispondenze
		/// restituisce <code>null</code>
		/// </returns>
		public static cract GetByPk(object par_codditt, object par_ca_codcrac)
		{
			cract_Query Query = new cract_Query();
			Query.AddWhereUguale(cract.Columns.codditt, par_codditt);
			Query.AddWhereUguale(cract.Columns.ca_codcrac, par_ca_codcrac);
			cract_Collection coll = Query.GetCollection();
			if (coll.Count > 0)
				return coll[0];
			else
				return null;
		}

		/// <summary>
		/// Restituisce un'entity di tipo <see cref="cract"/> in base
		/// alla PK passata, cercandola sul database alternativo <paramref name="idDb"/>.
		/// </summary>
		/// <returns>
		/// Istanza di <see cref="cract"/>. In caso non trovi corrispondenze
		/// restituisce <code>null</code>
		/// </returns>
		public static cract GetByPk(object par_codditt, object par_ca_codcrac, string idDb)
		{
			cract_Query Query = new cract_Query();
			Query.AddWhereUguale(cract.Columns.codditt, par_codditt);
			Query.AddWhereUguale(cract.Columns.ca_codcrac, par_ca_codcrac);
			cract_Collection coll = Query.GetCollection(idDb);
			return coll.Count > 0 ? coll[0] : null;
		}

		#endregion GetByPk
		#region AddParameters
		private void AddParameters(SqlCommand cmd)
		{
			SqlParameter codditt_Param;
			if (_codditt == null)
				codditt_Param = new SqlParameter("@codditt", DBNull.Value);
			else
				codditt_Param = new SqlParameter("@codditt", this._codditt);
			codditt_Param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(codditt_Param);
			
			SqlParameter ca_codcrac_Param;
			if (this._ca_codcrac == null)
				ca_codcrac_Param = new SqlParameter("@ca_codcrac", DBNull.Value);
			else
				ca_codcrac_Param = new SqlParameter("@ca_codcrac", this._ca_codcrac);
			ca_codcrac_Param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(ca_codcrac_Param);
			
			SqlParameter ca_codlead_Param;
			if (this._ca_codlead == null)
				ca_codlead_Param = new SqlParameter("@ca_codlead", DBNull.Value);
			else
				ca_codlead_Param = new SqlParameter("@ca_codlead", this._ca_codlead);
			ca_codlead_Param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(ca_codlead_Param);
			
			SqlParameter ca_codoppo_Param;
			if (this._ca_codoppo == null)
				ca_codoppo_Param = new SqlParameter("@ca_codoppo", DBNull.Value);
			else
				ca_codoppo_Param = new SqlParameter("@ca_codoppo", this._ca_codoppo);
			ca_codoppo_Param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(ca_codoppo_Param);
			
			SqlParameter ca_oggetto_Param;
			if (_ca_oggetto == null)
				ca_oggetto_Param = new SqlParameter("@ca_oggetto", DBNull.Value);
			else
				ca_oggetto_Param = new SqlParameter("@ca_oggetto", this._ca_oggetto);
			ca_oggetto_Param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(ca_oggetto_Param);
			
			SqlParameter ca_codtaco_Param;
			if (this._ca_codtaco == null)
				ca_codtaco_Param = new SqlParameter("@ca_codtaco", DBNull.Value);
			else
				ca_codtaco_Param = new SqlParameter("@ca_codtaco", this._ca_codtaco);
			ca_codtaco_Param.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(ca_codtaco_Param);
			
			SqlParameter ca_codsatc_Param;
			if (this._ca_codsatc == null)
				ca_codsatc_Param = new SqlParameter("@ca_codsatc", DBNull.Value);
			else
				ca_codsatc_Param = new SqlParameter("@ca_codsatc", this._ca_codsatc);
			ca_codsatc_Param.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(ca_codsatc_Param);
			
			SqlParameter ca_status_Param;
			if (_ca_status == null)
				ca_status_Param = new SqlParameter("@ca_status", DBNull.Value);
			else
				ca_status_Param = new SqlParameter("@ca_status", this._ca_status);
			ca_status_Param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(ca_status_Param);
			
			SqlParameter ca_opinc_Param;
			if (this._ca_opinc == null)
				ca_opinc_Param = new SqlParameter("@ca_opinc", DBNull.Value);
			else
				ca_opinc_Param = new SqlParameter("@ca_opinc", this._ca_opinc);
			ca_opinc_Param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(ca_opinc_Param);
			
			SqlParameter ca_note_Param;
			if (_ca_note == null)
				ca_note_Param = new SqlParameter("@ca_note", DBNull.Value);
			else
				ca_note_Param = new SqlParameter("@ca_note", this._ca_note);
			ca_note_Param.SqlDbType = SqlDbType.Text;
			cmd.Parameters.Add(ca_note_Param);
			
			SqlParameter ca_modoppo_Param;
			if (_ca_modoppo == null)
				ca_modoppo_Param = new SqlParameter("@ca_modoppo", DBNull.Value);
			else
				ca_modoppo_Param = new SqlParameter("@ca_modoppo", this._ca_modoppo);
			ca_modoppo_Param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(ca_modoppo_Param);
			
			SqlParameter ca_ultagg_Param;
			if (this._ca_ultagg == null)
				ca_ultagg_Param = new SqlParameter("@ca_ultagg", DBNull.Value);
			else
				ca_ultagg_Param = new SqlParameter("@ca_ultagg", this._ca_ultagg);
			ca_ultagg_Param.SqlDbType = SqlDbType.DateTime;
			cmd.Parameters.Add(ca_ultagg_Param);
			
			SqlParameter ca_opnome_Param;
			if (_ca_opnome == null)
				ca_opnome_Param = new SqlParameter("@ca_opnome", DBNull.Value);
			else
				ca_opnome_Param = new SqlParameter("@ca_opnome", this._ca_opnome);
			ca_opnome_Param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(ca_opnome_Param);
			
			SqlParameter ca_dataes_Param;
			if (this._ca_dataes == null)
				ca_dataes_Param = new SqlParameter("@ca_dataes", DBNull.Value);
			else
				ca_dataes_Param = new SqlParameter("@ca_dataes", this._ca_dataes);
			ca_dataes_Param.SqlDbType = SqlDbType.DateTime;
			cmd.Parameters.Add(ca_dataes_Param);
			
			SqlParameter ca_oraes_Param;
			if (this._ca_oraes == null)
				ca_oraes_Param = new SqlParameter("@ca_oraes", DBNull.Value);
			else
				ca_oraes_Param = new SqlParameter("@ca_oraes", this._ca_oraes);
			ca_oraes_Param.SqlDbType = SqlDbType.Float;
			cmd.Parameters.Add(ca_oraes_Param);
			
			SqlParameter ca_tempes_Param;
			if (this._ca_tempes == null)
				ca_tempes_Param = new SqlParameter("@ca_tempes", DBNull.Value);
			else
				ca_tempes_Param = new SqlParameter("@ca_tempes", this._ca_tempes);
			ca_tempes_Param.SqlDbType = SqlDbType.Float;
			cmd.Parameters.Add(ca_tempes_Param);
			
			SqlParameter ca_libstr1_Param;
			if (_ca_libstr1 == null)
				ca_libstr1_Param = new SqlParameter("@ca_libstr1", DBNull.Value);
			else
				ca_libstr1_Param = new SqlParameter("@ca_libstr1", this._ca_libstr1);
			ca_libstr1_Param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(ca_libstr1_Param);
			
			SqlParameter ca_libint1_Param;
			if (this._ca_libint1 == null)
				ca_libint1_Param = new SqlParameter("@ca_libint1", DBNull.Value);
			else
				ca_libint1_Param = new SqlParameter("@ca_libint1", this._ca_libint1);
			ca_libint1_Param.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(ca_libint1_Param);
			
			SqlParameter ca_dataprev_Param;
			if (this._ca_dataprev == null)
				ca_dataprev_Param = new SqlParameter("@ca_dataprev", DBNull.Value);
			else
				ca_dataprev_Param = new SqlParameter("@ca_dataprev", this._ca_dataprev);
			ca_dataprev_Param.SqlDbType = SqlDbType.DateTime;
			cmd.Parameters.Add(ca_dataprev_Param);
			
			SqlParameter ca_oraprev_Param;
			if (this._ca_oraprev == null)
				ca_oraprev_Param = new SqlParameter("@ca_oraprev", DBNull.Value);
			else
				ca_oraprev_Param = new SqlParameter("@ca_oraprev", this._ca_oraprev);
			ca_oraprev_Param.SqlDbType = SqlDbType.Float;
			cmd.Parameters.Add(ca_oraprev_Param);
			
			SqlParameter ca_opincpr_Param;
			if (this._ca_opincpr == null)
				ca_opincpr_Param = new SqlParameter("@ca_opincpr", DBNull.Value);
			else
				ca_opincpr_Param = new SqlParameter("@ca_opincpr", this._ca_opincpr);
			ca_opincpr_Param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(ca_opincpr_Param);
			
			SqlParameter ca_luogo_Param;
			if (_ca_luogo == null)
				ca_luogo_Param = new SqlParameter("@ca_luogo", DBNull.Value);
			else
				ca_luogo_Param = new SqlParameter("@ca_luogo", this._ca_luogo);
			ca_luogo_Param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(ca_luogo_Param);
			
			SqlParameter ca_altrep_Param;
			if (_ca_altrep == null)
				ca_altrep_Param = new SqlParameter("@ca_altrep", DBNull.Value);
			else
				ca_altrep_Param = new SqlParameter("@ca_altrep", this._ca_altrep);
			ca_altrep_Param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(ca_altrep_Param);
			
			SqlParameter ca_opincpr2_Param;
			if (this._ca_opincpr2 == null)
				ca_opincpr2_Param = new SqlParameter("@ca_opincpr2", DBNull.Value);
			else
				ca_opincpr2_Param = new SqlParameter("@ca_opincpr2", this._ca_opincpr2);
			ca_opincpr2_Param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(ca_opincpr2_Param);
			
			SqlParameter ca_opincpr3_Param;
			if (this._ca_opincpr3 == null)
				ca_opincpr3_Param = new SqlParameter("@ca_opincpr3", DBNull.Value);
			else
				ca_opincpr3_Param = new SqlParameter("@ca_opincpr3", this._ca_opincpr3);
			ca_opincpr3_Param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(ca_opincpr3_Param);
			
			SqlParameter ca_opincpr4_Param;
			if (this._ca_opincpr4 == null)
				ca_opincpr4_Param = new SqlParameter("@ca_opincpr4", DBNull.Value);
			else
				ca_opincpr4_Param = new SqlParameter("@ca_opincpr4", this._ca_opincpr4);
			ca_opincpr4_Param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(ca_opincpr4_Param);
			
			SqlParameter ca_persona_Param;
			if (_ca_persona == null)
				ca_persona_Param = new SqlParameter("@ca_persona", DBNull.Value);
			else
				ca_persona_Param = new SqlParameter("@ca_persona", this._ca_persona);
			ca_persona_Param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(ca_persona_Param);
			
			SqlParameter ca_servdtua_Param;
			if (this._ca_servdtua == null)
				ca_servdtua_Param = new SqlParameter("@ca_servdtua", DBNull.Value);
			else
				ca_servdtua_Param = new SqlParameter("@ca_servdtua", this._ca_servdtua);
			ca_servdtua_Param.SqlDbType = SqlDbType.DateTime;
			cmd.Parameters.Add(ca_servdtua_Param);
			
			SqlParameter ca_servdeleted_Param;
			if (_ca_servdeleted == null)
				ca_servdeleted_Param = new SqlParameter("@ca_servdeleted", DBNull.Value);
			else
				ca_servdeleted_Param = new SqlParameter("@ca_servdeleted", this._ca_servdeleted);
			ca_servdeleted_Param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(ca_servdeleted_Param);
			
			SqlParameter ca_clircodcprov_Param;
			if (this._ca_clircodcprov == null)
				ca_clircodcprov_Param = new SqlParameter("@ca_clircodcprov", DBNull.Value);
			else
				ca_clircodcprov_Param = new SqlParameter("@ca_clircodcprov", this._ca_clircodcprov);
			ca_clircodcprov_Param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(ca_clircodcprov_Param);
			
			SqlParameter ca_clirdeleted_Param;
			if (_ca_clirdeleted == null)
				ca_clirdeleted_Param = new SqlParameter("@ca_clirdeleted", DBNull.Value);
			else
				ca_clirdeleted_Param = new SqlParameter("@ca_clirdeleted", this._ca_clirdeleted);
			ca_clirdeleted_Param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(ca_clirdeleted_Param);
			
			SqlParameter ca_clirupdated_Param;
			if (_ca_clirupdated == null)
				ca_clirupdated_Param = new SqlParameter("@ca_clirupdated", DBNull.Value);
			else
				ca_clirupdated_Param = new SqlParameter("@ca_clirupdated", this._ca_clirupdated);
			ca_clirupdated_Param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(ca_clirupdated_Param);
			
			SqlParameter ca_clirdtua_Param;
			if (this._ca_clirdtua == null)
				ca_clirdtua_Param = new SqlParameter("@ca_clirdtua", DBNull.Value);
			else
				ca_clirdtua_Param = new SqlParameter("@ca_clirdtua", this._ca_clirdtua);
			ca_clirdtua_Param.SqlDbType = SqlDbType.DateTime;
			cmd.Parameters.Add(ca_clirdtua_Param);
			
			SqlParameter ca_opinc2_Param;
			if (this._ca_opinc2 == null)
				ca_opinc2_Param = new SqlParameter("@ca_opinc2", DBNull.Value);
			else
				ca_opinc2_Param = new SqlParameter("@ca_opinc2", this._ca_opinc2);
			ca_opinc2_Param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(ca_opinc2_Param);
			
			SqlParameter ca_opinc3_Param;
			if (this._ca_opinc3 == null)
				ca_opinc3_Param = new SqlParameter("@ca_opinc3", DBNull.Value);
			else
				ca_opinc3_Param = new SqlParameter("@ca_opinc3", this._ca_opinc3);
			ca_opinc3_Param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(ca_opinc3_Param);
			
			SqlParameter ca_opinc4_Param;
			if (this._ca_opinc4 == null)
				ca_opinc4_Param = new SqlParameter("@ca_opinc4", DBNull.Value);
			else
				ca_opinc4_Param = new SqlParameter("@ca_opinc4", this._ca_opinc4);
			ca_opinc4_Param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(ca_opinc4_Param);
			
			SqlParameter ca_temppr_Param;
			if (this._ca_temppr == null)
				ca_temppr_Param = new SqlParameter("@ca_temppr", DBNull.Value);
			else
				ca_temppr_Param = new SqlParameter("@ca_temppr", this._ca_temppr);
			ca_temppr_Param.SqlDbType = SqlDbType.Float;
			cmd.Parameters.Add(ca_temppr_Param);
			
			SqlParameter ca_opnomeinc_Param;
			if (_ca_opnomeinc == null)
				ca_opnomeinc_Param = new SqlParameter("@ca_opnomeinc", DBNull.Value);
			else
				ca_opnomeinc_Param = new SqlParameter("@ca_opnomeinc", this._ca_opnomeinc);
			ca_opnomeinc_Param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(ca_opnomeinc_Param);
			
			SqlParameter ca_tdtipork_Param;
			if (_ca_tdtipork == null)
				ca_tdtipork_Param = new SqlParameter("@ca_tdtipork", DBNull.Value);
			else
				ca_tdtipork_Param = new SqlParameter("@ca_tdtipork", this._ca_tdtipork);
			ca_tdtipork_Param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(ca_tdtipork_Param);
			
			SqlParameter ca_tdanno_Param;
			if (this._ca_tdanno == null)
				ca_tdanno_Param = new SqlParameter("@ca_tdanno", DBNull.Value);
			else
				ca_tdanno_Param = new SqlParameter("@ca_tdanno", this._ca_tdanno);
			ca_tdanno_Param.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(ca_tdanno_Param);
			
			SqlParameter ca_tdserie_Param;
			if (_ca_tdserie == null)
				ca_tdserie_Param = new SqlParameter("@ca_tdserie", DBNull.Value);
			else
				ca_tdserie_Param = new SqlParameter("@ca_tdserie", this._ca_tdserie);
			ca_tdserie_Param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(ca_tdserie_Param);
			
			SqlParameter ca_tdnumord_Param;
			if (this._ca_tdnumord == null)
				ca_tdnumord_Param = new SqlParameter("@ca_tdnumord", DBNull.Value);
			else
				ca_tdnumord_Param = new SqlParameter("@ca_tdnumord", this._ca_tdnumord);
			ca_tdnumord_Param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(ca_tdnumord_Param);
			
			SqlParameter ca_tdvers_Param;
			if (this._ca_tdvers == null)
				ca_tdvers_Param = new SqlParameter("@ca_tdvers", DBNull.Value);
			else
				ca_tdvers_Param = new SqlParameter("@ca_tdvers", this._ca_tdvers);
			ca_tdvers_Param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(ca_tdvers_Param);
			
			SqlParameter ca_maimeetinv_Param;
			if (_ca_maimeetinv == null)
				ca_maimeetinv_Param = new SqlParameter("@ca_maimeetinv", DBNull.Value);
			else
				ca_maimeetinv_Param = new SqlParameter("@ca_maimeetinv", this._ca_maimeetinv);
			ca_maimeetinv_Param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(ca_maimeetinv_Param);
			
		}
		#endregion AddParameters
		#region GetInsertCommand
		/// <summary>
		/// Restituisce il SqlCommand necessario ad inserire un nuovo 
		/// record all'interno della tabella cract.
		/// </summary>
		public SqlCommand GetInsertCommand()
		{
			Verifica();
			SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);
			cmd.CommandText = "INSERT INTO cract(codditt, ca_codcrac, ca_codlead, ca_codoppo, ca_oggetto, ca_codtaco, ca_codsatc, ca_status, ca_opinc, ca_note, ca_modoppo, ca_ultagg, ca_opnome, ca_dataes, ca_oraes, ca_tempes, ca_libstr1, ca_libint1, ca_dataprev, ca_oraprev, ca_opincpr, ca_luogo, ca_altrep, ca_opincpr2, ca_opincpr3, ca_opincpr4, ca_persona, ca_servdtua, ca_servdeleted, ca_clircodcprov, ca_clirdeleted, ca_clirupdated, ca_clirdtua, ca_opinc2, ca_opinc3, ca_opinc4, ca_temppr, ca_opnomeinc, ca_tdtipork, ca_tdanno, ca_tdserie, ca_tdnumord, ca_tdvers, ca_maimeetinv) VALUES (@codditt, @ca_codcrac, @ca_codlead, @ca_codoppo, @ca_oggetto, @ca_codtaco, @ca_codsatc, @ca_status, @ca_opinc, @ca_note, @ca_modoppo, @ca_ultagg, @ca_opnome, @ca_dataes, @ca_oraes, @ca_tempes, @ca_libstr1, @ca_libint1, @ca_dataprev, @ca_oraprev, @ca_opincpr, @ca_luogo, @ca_altrep, @ca_opincpr2, @ca_opincpr3, @ca_opincpr4, @ca_persona, @ca_servdtua, @ca_servdeleted, @ca_clircodcprov, @ca_clirdeleted, @ca_clirupdated, @ca_clirdtua, @ca_opinc2, @ca_opinc3, @ca_opinc4, @ca_temppr, @ca_opnomeinc, @ca_tdtipork, @ca_tdanno, @ca_tdserie, @ca_tdnumord, @ca_tdvers, @ca_maimeetinv)";
			return cmd;
		}		
		#endregion GetInsertCommand
		#region Insert
		/// <summary>
		/// Inserisci un nuovo record su database nella tabella cract.
		/// </summary>
		/// <returns>
		/// Numero di record inseriti, in genere 1 se l'insert
		/// ha avuto successo.
		/// </returns>
		public int Insert()
		{
			return TnetSql.ExecuteNonQuery(GetInsertCommand());
		}		
		#endregion Insert
		#region GetUpdateCommand
		/// <summary>
		/// Restituisce il SqlCommand necessario ad aggiornare il record
		/// rappresentato dall' entity su database.
		/// </summary>
		public SqlCommand GetUpdateCommand()
		{
			Verifica();
			SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);
			cmd.CommandText = "UPDATE cract SET ca_codlead = @ca_codlead,ca_codoppo = @ca_codoppo,ca_oggetto = @ca_oggetto,ca_codtaco = @ca_codtaco,ca_codsatc = @ca_codsatc,ca_status = @ca_status,ca_opinc = @ca_opinc,ca_note = @ca_note,ca_modoppo = @ca_modoppo,ca_ultagg = @ca_ultagg,ca_opnome = @ca_opnome,ca_dataes = @ca_dataes,ca_oraes = @ca_oraes,ca_tempes = @ca_tempes,ca_libstr1 = @ca_libstr1,ca_libint1 = @ca_libint1,ca_dataprev = @ca_dataprev,ca_oraprev = @ca_oraprev,ca_opincpr = @ca_opincpr,ca_luogo = @ca_luogo,ca_altrep = @ca_altrep,ca_opincpr2 = @ca_opincpr2,ca_opincpr3 = @ca_opincpr3,ca_opincpr4 = @ca_opincpr4,ca_persona = @ca_persona,ca_servdtua = @ca_servdtua,ca_servdeleted = @ca_servdeleted,ca_clircodcprov = @ca_clircodcprov,ca_clirdeleted = @ca_clirdeleted,ca_clirupdated = @ca_clirupdated,ca_clirdtua = @ca_clirdtua,ca_opinc2 = @ca_opinc2,ca_opinc3 = @ca_opinc3,ca_opinc4 = @ca_opinc4,ca_temppr = @ca_temppr,ca_opnomeinc = @ca_opnomeinc,ca_tdtipork = @ca_tdtipork,ca_tdanno = @ca_tdanno,ca_tdserie = @ca_tdserie,ca_tdnumord = @ca_tdnumord,ca_tdvers = @ca_tdvers,ca_maimeetinv = @ca_maimeetinv WHERE codditt = @codditt AND ca_codcrac = @ca_codcrac";
			return cmd;
		}		
		#endregion GetUpdateCommand
		#region Update
		/// <summary>
		/// Aggiorna su database il record corrispondente all'entity.
		/// </summary>
		/// <returns>
		/// Numero di record aggiornati; in genere 1 se l'update
		/// ha avuto successo.
		/// </returns>
		public int Update()
		{
			return TnetSql.ExecuteNonQuery(GetUpdateCommand());
		}		
		#endregion Update
		#region GetDeleteCommand
		/// <summary>
		/// Restituisce il SqlCommand necessario a cancellare il record
		/// rappresentato dall' Entity.
		/// </summary>
		public SqlCommand GetDeleteCommand()
		{
			SqlCommand cmd = new SqlCommand();
			
			SqlParameter param;
			if (_codditt == null)
				param = new SqlParameter("@codditt", DBNull.Value);
			else
				param = new SqlParameter("@codditt", this._codditt);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param); 
			
			SqlParameter param1;
			if (_ca_codcrac == null)
				param1 = new SqlParameter("@ca_codcrac", DBNull.Value);
			else
				param1 = new SqlParameter("@ca_codcrac", this._ca_codcrac);
			param1.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(param1); 
			
			cmd.CommandText = "DELETE cract WHERE codditt = @codditt AND ca_codcrac = @ca_codcrac";
			return cmd;
		}		
		#endregion GetDeleteCommand
		#region Delete
		/// <summary>
		/// Esegue l'effettiva cancellazione dell'entity nella 
		/// tabella cract.
		/// </summary>
		/// <returns>
		/// Numero di record effettivamente cancellati nella tabella; in
		///  genere 1 se la cancellazione ha avuto successo.
		/// </returns>
		public int Delete()
		{
			return TnetSql.ExecuteNonQuery(GetDeleteCommand());
		}

		#endregion Delete
		#region Save
		/// <summary>
		/// Inserisce o aggiorna su database il record che rappresenta
		/// l'entity; in caso di un nuovo record viene effettuato un'insert,
		/// altrimenti un update.
		/// </summary>
		public void Save()
		{
			if (IsNew)
			{
				Insert();
				return;
			}
			this.Update();
		}
		#endregion Save
		#region GetSaveCommand
		/// <summary>
		/// Restituisce il SqlCommand necessario a salvare il record
		/// rappresentato dall' entity. Esso sarà un {link GetInsertCommand} 
		/// in caso l'entity sia nuova o
		/// un {link GetUpdateCommand} in caso l'entity sia già presente su database.
		/// </summary>
		public SqlCommand GetSaveCommand()
		{
			if (IsNew)
				return GetInsertCommand();
			return GetUpdateCommand();
		}
		#endregion GetSaveCommand
		//=========================== VERIFICHE GENERALI =========================================================
		#region Verifica
		private void Verifica()
		{
			if(!string.IsNullOrEmpty(this._codditt) && this._codditt.Length > 12)
				throw new Exception("Campo codditt: la lunghezza eccede i 12 caratteri consentiti");
			if(!string.IsNullOrEmpty(this._ca_oggetto) && this._ca_oggetto.Length > 255)
				throw new Exception("Campo ca_oggetto: la lunghezza eccede i 255 caratteri consentiti");
			if(!string.IsNullOrEmpty(this._ca_status) && this._ca_status.Length > 1)
				throw new Exception("Campo ca_status: la lunghezza eccede i 1 caratteri consentiti");
			if(!string.IsNullOrEmpty(this._ca_modoppo) && this._ca_modoppo.Length > 1)
				throw new Exception("Campo ca_modoppo: la lunghezza eccede i 1 caratteri consentiti");
			if(!string.IsNullOrEmpty(this._ca_opnome) && this._ca_opnome.Length > 20)
				throw new Exception("Campo ca_opnome: la lunghezza eccede i 20 caratteri consentiti");
			if(!string.IsNullOrEmpty(this._ca_libstr1) && this._ca_libstr1.Length > 20)
				throw new Exception("Campo ca_libstr1: la lunghezza eccede i 20 caratteri consentiti");
			if(!string.IsNullOrEmpty(this._ca_luogo) && this._ca_luogo.Length > 50)
				throw new Exception("Campo ca_luogo: la lunghezza eccede i 50 caratteri consentiti");
			if(!string.IsNullOrEmpty(this._ca_altrep) && this._ca_altrep.Length > 255)
				throw new Exception("Campo ca_altrep: la lunghezza eccede i 255 caratteri consentiti");
			if(!string.IsNullOrEmpty(this._ca_persona) && this._ca_persona.Length > 40)
				throw new Exception("Campo ca_persona: la lunghezza eccede i 40 caratteri consentiti");
			if(!string.IsNullOrEmpty(this._ca_servdeleted) && this._ca_servdeleted.Length > 1)
				throw new Exception("Campo ca_servdeleted: la lunghezza eccede i 1 caratteri consentiti");
			if(!string.IsNullOrEmpty(this._ca_clirdeleted) && this._ca_clirdeleted.Length > 1)
				throw new Exception("Campo ca_clirdeleted: la lunghezza eccede i 1 caratteri consentiti");
			if(!string.IsNullOrEmpty(this._ca_clirupdated) && this._ca_clirupdated.Length > 1)
				throw new Exception("Campo ca_clirupdated: la lunghezza eccede i 1 caratteri consentiti");
			if(!string.IsNullOrEmpty(this._ca_opnomeinc) && this._ca_opnomeinc.Length > 20)
				throw new Exception("Campo ca_opnomeinc: la lunghezza eccede i 20 caratteri consentiti");
			if(!string.IsNullOrEmpty(this._ca_tdtipork) && this._ca_tdtipork.Length > 1)
				throw new Exception("Campo ca_tdtipork: la lunghezza eccede i 1 caratteri consentiti");
			if(!string.IsNullOrEmpty(this._ca_tdserie) && this._ca_tdserie.Length > 1)
				throw new Exception("Campo ca_tdserie: la lunghezza eccede i 1 caratteri consentiti");
			if(!string.IsNullOrEmpty(this._ca_maimeetinv) && this._ca_maimeetinv.Length > 1)
				throw new Exception("Campo ca_maimeetinv: la lunghezza eccede i 1 caratteri consentiti");
		}
		#endregion Verifica
		#region GetLength
		/// <summary>
		/// Permette di ricavare la lunghezza del campo.
		/// </summary>
		public static int GetLength(string campo)
		{
			switch (campo)
			{
				case Columns.codditt: return 12;
				case Columns.ca_oggetto: return 255;
				case Columns.ca_status: return 1;
				case Columns.ca_modoppo: return 1;
				case Columns.ca_opnome: return 20;
				case Columns.ca_libstr1: return 20;
				case Columns.ca_luogo: return 50;
				case Columns.ca_altrep: return 255;
				case Columns.ca_persona: return 40;
				case Columns.ca_servdeleted: return 1;
				case Columns.ca_clirdeleted: return 1;
				case Columns.ca_clirupdated: return 1;
				case Columns.ca_opnomeinc: return 20;
				case Columns.ca_tdtipork: return 1;
				case Columns.ca_tdserie: return 1;
				case Columns.ca_maimeetinv: return 1;
				default: return -1;
			};
		}
		#endregion GetLength
		#region Columns Struct
		/// <summary>
		/// Contiene una costante string per ogni campo della tabella
		/// cract. Rappresenta il nome fisico del campo all'interno della tabella.
		/// </summary>
		public struct Columns
		{
		
			/// <summary>codditt</summary>
			public const string codditt = @"codditt";
			/// <summary>ca_codcrac</summary>
			public const string ca_codcrac = @"ca_codcrac";
			/// <summary>ca_codlead</summary>
			public const string ca_codlead = @"ca_codlead";
			/// <summary>ca_codoppo</summary>
			public const string ca_codoppo = @"ca_codoppo";
			/// <summary>ca_oggetto</summary>
			public const string ca_oggetto = @"ca_oggetto";
			/// <summary>ca_codtaco</summary>
			public const string ca_codtaco = @"ca_codtaco";
			/// <summary>ca_codsatc</summary>
			public const string ca_codsatc = @"ca_codsatc";
			/// <summary>ca_status</summary>
			public const string ca_status = @"ca_status";
			/// <summary>ca_opinc</summary>
			public const string ca_opinc = @"ca_opinc";
			/// <summary>ca_note</summary>
			public const string ca_note = @"ca_note";
			/// <summary>ca_modoppo</summary>
			public const string ca_modoppo = @"ca_modoppo";
			/// <summary>ca_ultagg</summary>
			public const string ca_ultagg = @"ca_ultagg";
			/// <summary>ca_opnome</summary>
			public const string ca_opnome = @"ca_opnome";
			/// <summary>ca_dataes</summary>
			public const string ca_dataes = @"ca_dataes";
			/// <summary>ca_oraes</summary>
			public const string ca_oraes = @"ca_oraes";
			/// <summary>ca_tempes</summary>
			public const string ca_tempes = @"ca_tempes";
			/// <summary>ca_libstr1</summary>
			public const string ca_libstr1 = @"ca_libstr1";
			/// <summary>ca_libint1</summary>
			public const string ca_libint1 = @"ca_libint1";
			/// <summary>ca_dataprev</summary>
			public const string ca_dataprev = @"ca_dataprev";
			/// <summary>ca_oraprev</summary>
			public const string ca_oraprev = @"ca_oraprev";
			/// <summary>ca_opincpr</summary>
			public const string ca_opincpr = @"ca_opincpr";
			/// <summary>ca_luogo</summary>
			public const string ca_luogo = @"ca_luogo";
			/// <summary>ca_altrep</summary>
			public const string ca_altrep = @"ca_altrep";
			/// <summary>ca_opincpr2</summary>
			public const string ca_opincpr2 = @"ca_opincpr2";
			/// <summary>ca_opincpr3</summary>
			public const string ca_opincpr3 = @"ca_opincpr3";
			/// <summary>ca_opincpr4</summary>
			public const string ca_opincpr4 = @"ca_opincpr4";
			/// <summary>ca_persona</summary>
			public const string ca_persona = @"ca_persona";
			/// <summary>ca_servdtua</summary>
			public const string ca_servdtua = @"ca_servdtua";
			/// <summary>ca_servdeleted</summary>
			public const string ca_servdeleted = @"ca_servdeleted";
			/// <summary>ca_clircodcprov</summary>
			public const string ca_clircodcprov = @"ca_clircodcprov";
			/// <summary>ca_clirdeleted</summary>
			public const string ca_clirdeleted = @"ca_clirdeleted";
			/// <summary>ca_clirupdated</summary>
			public const string ca_clirupdated = @"ca_clirupdated";
			/// <summary>ca_clirdtua</summary>
			public const string ca_clirdtua = @"ca_clirdtua";
			/// <summary>ca_opinc2</summary>
			public const string ca_opinc2 = @"ca_opinc2";
			/// <summary>ca_opinc3</summary>
			public const string ca_opinc3 = @"ca_opinc3";
			/// <summary>ca_opinc4</summary>
			public const string ca_opinc4 = @"ca_opinc4";
			/// <summary>ca_temppr</summary>
			public const string ca_temppr = @"ca_temppr";
			/// <summary>ca_opnomeinc</summary>
			public const string ca_opnomeinc = @"ca_opnomeinc";
			/// <summary>ca_tdtipork</summary>
			public const string ca_tdtipork = @"ca_tdtipork";
			/// <summary>ca_tdanno</summary>
			public const string ca_tdanno = @"ca_tdanno";
			/// <summary>ca_tdserie</summary>
			public const string ca_tdserie = @"ca_tdserie";
			/// <summary>ca_tdnumord</summary>
			public const string ca_tdnumord = @"ca_tdnumord";
			/// <summary>ca_tdvers</summary>
			public const string ca_tdvers = @"ca_tdvers";
			/// <summary>ca_maimeetinv</summary>
			public const string ca_maimeetinv = @"ca_maimeetinv";		
		}
		#endregion
		#region ColumnsFix Struct
		/// <summary>
		/// Contiene l'elenco dei campi che non sono mappati sul DB come colonne nella tabella.
		/// </summary>
		public struct ColumnsFix
		{
		
			/// <summary>ca_ultagg_Str</summary>
			public const string  ca_ultagg_Str= "ca_ultagg_Str";		
			/// <summary>ca_dataes_Str</summary>
			public const string  ca_dataes_Str= "ca_dataes_Str";		
			/// <summary>ca_dataprev_Str</summary>
			public const string  ca_dataprev_Str= "ca_dataprev_Str";		
			/// <summary>ca_servdtua_Str</summary>
			public const string  ca_servdtua_Str= "ca_servdtua_Str";		
			/// <summary>ca_clirdtua_Str</summary>
			public const string  ca_clirdtua_Str= "ca_clirdtua_Str";		
		}
		#endregion
	}
}
