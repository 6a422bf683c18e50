/*
 * Maps rows of the BUS_SalvataggioDoc SQL Server table to BUS_SalvataggioDoc objects and writes
 * them back. Reads go through GetByDataReader, which runs a SqlCommand, copies each row into a
 * fresh object with GetByReaderRow and marks it IsNew = false; objects made with the constructor
 * instead start with IsNew = true. Writes first run Verifica to check string lengths, then share
 * AddParameters, which turns every field into a typed parameter, and Save picks INSERT or UPDATE
 * from IsNew. Id, CodiceCategoria and ChiaveRecordCategoria together identify a row for GetByPk,
 * Update and Delete. Each column name is repeated as a literal in the reader, the parameters, both
 * SQL texts and the Columns struct, so these must change together.
 */
using System;
using System.Text;
using System.Data.SqlClient;
using System.Data;


namespace DB
{
	// *** * Business * *** Class for BUS_SalvataggioDoc 
	public class BUS_SalvataggioDoc : EntityGeneric
	{
		#region  private variables

		/// <summary>
		/// Each field backs the public property of the same name and the column of the same name. A
		/// null string or a nullable without a value is written as DBNull by AddParameters, and a
		/// DBNull column on read leaves the field as the constructor set it.
		/// </summary>
		private Nullable<Int32 > _Id;	    
		private Nullable<Int32 > _CodiceCategoria;	    
		private Nullable<Int32 > _ChiaveRecordCategoria;	    
		private String _DaArchiviazioneAutomatica;	    
		private String _codditt;	    
		private String _td_tipork;	    
		private Nullable<Int16 > _td_anno;	    
		private String _td_serie;	    
		private Nullable<Int32 > _td_numord;	    
		private String _tm_tipork;	    
		private Nullable<Int16 > _tm_anno;	    
		private String _tm_serie;	    
		private Nullable<Int32 > _tm_numdoc;	    
		private String _ar_codart;	    
		private Nullable<Int32 > _an_conto;	    
		/// <summary>
		/// The single store behind both pn_datreg and pn_datreg_Str, so a value set through either
		/// property is seen through the other.
		/// </summary>
		private Nullable<DateTime > _pn_datreg;	    
		private Nullable<Int32 > _pn_numreg;	    
		private String _DaAssociazioneDifferita;	    
		private Nullable<Int32 > _td_numrda;	    
		private String _to_rdotipork;	    
		private Nullable<Int16 > _to_rdoanno;	    
		private String _to_rdoserie;	    
		private Nullable<Int32 > _to_rdonum;	    
		private Nullable<Int32 > _co_comme;	    
		private Nullable<Int16 > _tb_codcage;	    
		private String _AziendaBusiness;	    
		private String _DaArchiviazioneConBarcode;	    
		private Nullable<Int32 > _td_vers;	    
		private Nullable<Int32 > _le_codlead;	    
		private Nullable<Int32 > _op_codoppo;	    
		private String _PRINCIPALE;	    
		private String _MO_TIPORK;	    
		private Nullable<Int16 > _MO_ANNO;	    
		private String _MO_SERIE;	    
		private Nullable<Int32 > _MO_NUMORD;	    
		private Nullable<Int32 > _MO_RIGA;	    
		private String _MM_TIPORK;	    
		private Nullable<Int16 > _MM_ANNO;	    
		private String _MM_SERIE;	    
		private Nullable<Int32 > _MM_NUMDOC;	    
		private Nullable<Int32 > _MM_RIGA;	    
		private Nullable<Int32 > _MO_VERS;	    
		private Nullable<Int32 > _alo_lotto;	    
		private String _alo_codart;	    
		private String _alo_codalf;	    
		private Nullable<Int32 > _IdAssociazioneMultifile;	    
		private Nullable<Int16 > _tb_codcena;	    
		private Nullable<Int32 > _ae_codcesp;	    
		private String _rl_matric;	    
		private Nullable<Int32 > _op_codchia;	    
		private Nullable<Int32 > _ap_codattp;	    
		private Nullable<Int32 > _tb_codprob;	    
		private Nullable<Int32 > _nnc_numcontr;	    
		private Nullable<Int32 > _CodAnagra;	    
		private Nullable<Int16 > _tb_codvett;	    
		private String _em_idmsgest;		
		/// <summary>
		/// Not a column: it is never sent to the database and only decides what Save and
		/// GetSaveCommand do.
		/// </summary>
		private bool _IsNew;

		#endregion


		#region public properties

		/// <summary>
		/// First of the three key columns; GetByPk, Update and Delete always match on Id,
		/// CodiceCategoria and ChiaveRecordCategoria together, never on Id alone.
		/// </summary>
		public Nullable<Int32 > Id 
		{
			get { return _Id; }
			set { _Id = value;  }
		}
		/// <summary>
		/// Second key column; it is also the filter IsdocCancellabile applies together with
		/// ChiaveRecordCategoria.
		/// </summary>
		public Nullable<Int32 > CodiceCategoria 
		{
			get { return _CodiceCategoria; }
			set { _CodiceCategoria = value;  }
		}
		/// <summary>
		/// Third key column; IsdocCancellabile receives its value as the par_IdDocumento argument.
		/// </summary>
		public Nullable<Int32 > ChiaveRecordCategoria 
		{
			get { return _ChiaveRecordCategoria; }
			set { _ChiaveRecordCategoria = value;  }
		}
		/// <summary>
		/// Holds at most one character, as Verifica rejects anything longer. The constructor sets
		/// "N", and a NULL column on read keeps that "N" rather than null.
		/// </summary>
		public String DaArchiviazioneAutomatica 
		{
			get { return _DaArchiviazioneAutomatica; }
			set { _DaArchiviazioneAutomatica = value;  }
		}
		/// <summary>
		/// Starts as the empty string, not null, so an object saved without setting it writes '' to
		/// the column rather than NULL; Verifica caps it at 20 characters.
		/// </summary>
		public String codditt 
		{
			get { return _codditt; }
			set { _codditt = value;  }
		}
		public String td_tipork 
		{
			get { return _td_tipork; }
			set { _td_tipork = value;  }
		}
		/// <summary>
		/// Int16 properties such as this one are read with Convert.ToInt16 and sent as SmallInt
		/// parameters, unlike the Int32 ones, which use Int.
		/// </summary>
		public Nullable<Int16 > td_anno 
		{
			get { return _td_anno; }
			set { _td_anno = value; }
		}
		public String td_serie 
		{
			get { return _td_serie; }
			set { _td_serie = value;  }
		}
		public Nullable<Int32 > td_numord 
		{
			get { return _td_numord; }
			set { _td_numord = value; }
		}
		public String tm_tipork 
		{
			get { return _tm_tipork; }
			set { _tm_tipork = value;  }
		}
		public Nullable<Int16 > tm_anno 
		{
			get { return _tm_anno; }
			set { _tm_anno = value; }
		}
		public String tm_serie 
		{
			get { return _tm_serie; }
			set { _tm_serie = value;  }
		}
		public Nullable<Int32 > tm_numdoc 
		{
			get { return _tm_numdoc; }
			set { _tm_numdoc = value; }
		}
		public String ar_codart 
		{
			get { return _ar_codart; }
			set { _ar_codart = value;  }
		}
		public Nullable<Int32 > an_conto 
		{
			get { return _an_conto; }
			set { _an_conto = value; }
		}
		/// <summary>
		/// Nullable so that a NULL column stays distinguishable from any real value; it is sent as
		/// SqlDbType.DateTime.
		/// </summary>
		public Nullable<DateTime > pn_datreg
		{
			get { return _pn_datreg; }
			set { _pn_datreg = value;  }
		}
		/// <summary>
		/// String view over _pn_datreg. The getter formats through TnetConvert.ToDataString and the
		/// setter parses through TnetConvert.ToDatetimeOrNull. It has no column of its own, which
		/// is why its name sits in ColumnsFix rather than Columns.
		/// </summary>
		public String pn_datreg_Str
		{
			get { return TnetConvert.ToDataString(_pn_datreg); }
			set { _pn_datreg = TnetConvert.ToDatetimeOrNull(value); }
		}
		public Nullable<Int32 > pn_numreg 
		{
			get { return _pn_numreg; }
			set { _pn_numreg = value; }
		}
		public String DaAssociazioneDifferita 
		{
			get { return _DaAssociazioneDifferita; }
			set { _DaAssociazioneDifferita = value;  }
		}
		public Nullable<Int32 > td_numrda 
		{
			get { return _td_numrda; }
			set { _td_numrda = value; }
		}
		public String to_rdotipork 
		{
			get { return _to_rdotipork; }
			set { _to_rdotipork = value;  }
		}
		public Nullable<Int16 > to_rdoanno 
		{
			get { return _to_rdoanno; }
			set { _to_rdoanno = value; }
		}
		public String to_rdoserie 
		{
			get { return _to_rdoserie; }
			set { _to_rdoserie = value;  }
		}
		public Nullable<Int32 > to_rdonum 
		{
			get { return _to_rdonum; }
			set { _to_rdonum = value; }
		}
		public Nullable<Int32 > co_comme 
		{
			get { return _co_comme; }
			set { _co_comme = value; }
		}
		public Nullable<Int16 > tb_codcage 
		{
			get { return _tb_codcage; }
			set { _tb_codcage = value; }
		}
		public String AziendaBusiness 
		{
			get { return _AziendaBusiness; }
			set { _AziendaBusiness = value;  }
		}
		/// <summary>
		/// Like the other two flag strings it defaults to "N" in the constructor and is limited to
		/// one character by Verifica.
		/// </summary>
		public String DaArchiviazioneConBarcode 
		{
			get { return _DaArchiviazioneConBarcode; }
			set { _DaArchiviazioneConBarcode = value;  }
		}
		public Nullable<Int32 > td_vers 
		{
			get { return _td_vers; }
			set { _td_vers = value; }
		}
		public Nullable<Int32 > le_codlead 
		{
			get { return _le_codlead; }
			set { _le_codlead = value; }
		}
		public Nullable<Int32 > op_codoppo 
		{
			get { return _op_codoppo; }
			set { _op_codoppo = value; }
		}
		/// <summary>
		/// IsdocCancellabile compares this column with 'S'; Verifica limits it to one character.
		/// </summary>
		public String PRINCIPALE 
		{
			get { return _PRINCIPALE; }
			set { _PRINCIPALE = value;  }
		}
		public String MO_TIPORK 
		{
			get { return _MO_TIPORK; }
			set { _MO_TIPORK = value;  }
		}
		public Nullable<Int16 > MO_ANNO 
		{
			get { return _MO_ANNO; }
			set { _MO_ANNO = value; }
		}
		public String MO_SERIE 
		{
			get { return _MO_SERIE; }
			set { _MO_SERIE = value;  }
		}
		public Nullable<Int32 > MO_NUMORD 
		{
			get { return _MO_NUMORD; }
			set { _MO_NUMORD = value; }
		}
		public Nullable<Int32 > MO_RIGA 
		{
			get { return _MO_RIGA; }
			set { _MO_RIGA = value; }
		}
		public String MM_TIPORK 
		{
			get { return _MM_TIPORK; }
			set { _MM_TIPORK = value;  }
		}
		public Nullable<Int16 > MM_ANNO 
		{
			get { return _MM_ANNO; }
			set { _MM_ANNO = value; }
		}
		public String MM_SERIE 
		{
			get { return _MM_SERIE; }
			set { _MM_SERIE = value;  }
		}
		public Nullable<Int32 > MM_NUMDOC 
		{
			get { return _MM_NUMDOC; }
			set { _MM_NUMDOC = value; }
		}
		public Nullable<Int32 > MM_RIGA 
		{
			get { return _MM_RIGA; }
			set { _MM_RIGA = value; }
		}
		public Nullable<Int32 > MO_VERS 
		{
			get { return _MO_VERS; }
			set { _MO_VERS = value; }
		}
		public Nullable<Int32 > alo_lotto 
		{
			get { return _alo_lotto; }
			set { _alo_lotto = value; }
		}
		public String alo_codart 
		{
			get { return _alo_codart; }
			set { _alo_codart = value;  }
		}
		public String alo_codalf 
		{
			get { return _alo_codalf; }
			set { _alo_codalf = value;  }
		}
		/// <summary>
		/// IsdocCancellabile counts only rows whose IdAssociazioneMultifile is not NULL.
		/// </summary>
		public Nullable<Int32 > IdAssociazioneMultifile 
		{
			get { return _IdAssociazioneMultifile; }
			set { _IdAssociazioneMultifile = value; }
		}
		public Nullable<Int16 > tb_codcena 
		{
			get { return _tb_codcena; }
			set { _tb_codcena = value; }
		}
		public Nullable<Int32 > ae_codcesp
		{
			get { return _ae_codcesp; }
			set { _ae_codcesp = value; }
		}
		public String rl_matric 
		{
			get { return _rl_matric; }
			set { _rl_matric = value;  }
		}
		public Nullable<Int32 > op_codchia 
		{
			get { return _op_codchia; }
			set { _op_codchia = value; }
		}
		public Nullable<Int32 > ap_codattp 
		{
			get { return _ap_codattp; }
			set { _ap_codattp = value; }
		}
		public Nullable<Int32 > tb_codprob 
		{
			get { return _tb_codprob; }
			set { _tb_codprob = value; }
		}
		public Nullable<Int32 > nnc_numcontr 
		{
			get { return _nnc_numcontr; }
			set { _nnc_numcontr = value; }
		}
		public Nullable<Int32 > CodAnagra 
		{
			get { return _CodAnagra; }
			set { _CodAnagra = value; }
		}
		public Nullable<Int16 > tb_codvett 
		{
			get { return _tb_codvett; }
			set { _tb_codvett = value; }
		}
		/// <summary>
		/// The longest checked string, limited to 500 characters by Verifica; CountByEm_idmsgest
		/// filters on it.
		/// </summary>
		public String em_idmsgest 
		{
			get { return _em_idmsgest; }
			set { _em_idmsgest = value;  }
		}
		/// <summary>
		/// The NN_ properties give non-nullable views of the nullable ones. Convert.ToInt32 on a
		/// boxed null returns 0, so an unset Id yields 0 without reaching the catch, and Id = 42
		/// yields 42. Through these properties a stored 0 cannot be told apart from an unset value.
		/// </summary>
		public Int32 NN_Id
        {
            get 
            {
                try { return Convert.ToInt32(this.Id); }
                catch{return 0;}
            }
        }

        public Int32 NN_CodiceCategoria
        {
            get 
            {
                try { return Convert.ToInt32(this.CodiceCategoria); }
                catch{return 0;}
            }
        }

        public Int32 NN_ChiaveRecordCategoria
        {
            get 
            {
                try { return Convert.ToInt32(this.ChiaveRecordCategoria); }
                catch{return 0;}
            }
        }

        /// <summary>
        /// Same pattern for Int16: an unset td_anno comes back as 0 through Convert.ToInt16, and a
        /// set value such as 7 comes back unchanged.
        /// </summary>
        public Int16 NN_td_anno
        {
            get 
            {
                try { return Convert.ToInt16(this.td_anno); }
                catch{return 0;}
            }
        }

        public Int32 NN_td_numord
        {
            get 
            {
                try { return Convert.ToInt32(this.td_numord); }
                catch{return 0;}
            }
        }

        public Int16 NN_tm_anno
        {
            get 
            {
                try { return Convert.ToInt16(this.tm_anno); }
                catch{return 0;}
            }
        }

        public Int32 NN_tm_numdoc
        {
            get 
            {
                try { return Convert.ToInt32(this.tm_numdoc); }
                catch{return 0;}
            }
        }

        public Int32 NN_an_conto
        {
            get 
            {
                try { return Convert.ToInt32(this.an_conto); }
                catch{return 0;}
            }
        }

        /// <summary>
        /// Convert.ToDateTime on a boxed null returns DateTime.MinValue, not the new DateTime(1900,
        /// 1, 1) of the catch block. That fallback is only reached if the conversion itself throws.
        /// </summary>
        public DateTime NN_pn_datreg
        {
            get 
            {
                try { return Convert.ToDateTime(this.pn_datreg); }
                catch{return new DateTime(1900, 1, 1);}
            }
        }

        public Int32 NN_pn_numreg
        {
            get 
            {
                try { return Convert.ToInt32(this.pn_numreg); }
                catch{return 0;}
            }
        }

        public Int32 NN_td_numrda
        {
            get 
            {
                try { return Convert.ToInt32(this.td_numrda); }
                catch{return 0;}
            }
        }

        public Int16 NN_to_rdoanno
        {
            get 
            {
                try { return Convert.ToInt16(this.to_rdoanno); }
                catch{return 0;}
            }
        }

        public Int32 NN_to_rdonum
        {
            get 
            {
                try { return Convert.ToInt32(this.to_rdonum); }
                catch{return 0;}
            }
        }

        public Int32 NN_co_comme
        {
            get 
            {
                try { return Convert.ToInt32(this.co_comme); }
                catch{return 0;}
            }
        }

        public Int16 NN_tb_codcage
        {
            get 
            {
                try { return Convert.ToInt16(this.tb_codcage); }
                catch{return 0;}
            }
        }

        public Int32 NN_td_vers
        {
            get 
            {
                try { return Convert.ToInt32(this.td_vers); }
                catch{return 0;}
            }
        }

        public Int32 NN_le_codlead
        {
            get 
            {
                try { return Convert.ToInt32(this.le_codlead); }
                catch{return 0;}
            }
        }

        public Int32 NN_op_codoppo
        {
            get 
            {
                try { return Convert.ToInt32(this.op_codoppo); }
                catch{return 0;}
            }
        }

        public Int16 NN_MO_ANNO
        {
            get 
            {
                try { return Convert.ToInt16(this.MO_ANNO); }
                catch{return 0;}
            }
        }

        public Int32 NN_MO_NUMORD
        {
            get 
            {
                try { return Convert.ToInt32(this.MO_NUMORD); }
                catch{return 0;}
            }
        }

        public Int32 NN_MO_RIGA
        {
            get 
            {
                try { return Convert.ToInt32(this.MO_RIGA); }
                catch{return 0;}
            }
        }

        public Int16 NN_MM_ANNO
        {
            get 
            {
                try { return Convert.ToInt16(this.MM_ANNO); }
                catch{return 0;}
            }
        }

        public Int32 NN_MM_NUMDOC
        {
            get 
            {
                try { return Convert.ToInt32(this.MM_NUMDOC); }
                catch{return 0;}
            }
        }

        public Int32 NN_MM_RIGA
        {
            get 
            {
                try { return Convert.ToInt32(this.MM_RIGA); }
                catch{return 0;}
            }
        }

        public Int32 NN_MO_VERS
        {
            get 
            {
                try { return Convert.ToInt32(this.MO_VERS); }
                catch{return 0;}
            }
        }

        public Int32 NN_alo_lotto
        {
            get 
            {
                try { return Convert.ToInt32(this.alo_lotto); }
                catch{return 0;}
            }
        }

        /// <summary>
        /// Returns 0 when no association id is set, so callers that test for an association through
        /// this property treat 0 as "none".
        /// </summary>
        public Int32 NN_IdAssociazioneMultifile
        {
            get 
            {
                try { return Convert.ToInt32(this.IdAssociazioneMultifile); }
                catch{return 0;}
            }
        }

        public Int16 NN_tb_codcena
        {
            get 
            {
                try { return Convert.ToInt16(this.tb_codcena); }
                catch{return 0;}
            }
        }

        public Int32 NN_ae_codcesp
        {
            get 
            {
                try { return Convert.ToInt32(this.ae_codcesp); }
                catch{return 0;}
            }
        }

        public Int32 NN_op_codchia
        {
            get 
            {
                try { return Convert.ToInt32(this.op_codchia); }
                catch{return 0;}
            }
        }

        public Int32 NN_ap_codattp
        {
            get 
            {
                try { return Convert.ToInt32(this.ap_codattp); }
                catch{return 0;}
            }
        }

        public Int32 NN_tb_codprob
        {
            get 
            {
                try { return Convert.ToInt32(this.tb_codprob); }
                catch{return 0;}
            }
        }

        public Int32 NN_nnc_numcontr
        {
            get 
            {
                try { return Convert.ToInt32(this.nnc_numcontr); }
                catch{return 0;}
            }
        }

        public Int32 NN_CodAnagra
        {
            get 
            {
                try { return Convert.ToInt32(this.CodAnagra); }
                catch{return 0;}
            }
        }

        /// <summary>
        /// Last of the NN_ views; like every other Int16 one it converts with Convert.ToInt16 and
        /// falls back to 0.
        /// </summary>
        public Int16 NN_tb_codvett
        {
            get 
            {
                try { return Convert.ToInt16(this.tb_codvett); }
                catch{return 0;}
            }
        }

		
		/// <summary>
		/// indica se l'oggetto è stato inizializzato leggendolo da db o no (se true, sarà fatto un INSERT, se false, sarà fatto un UPDATE)
		/// </summary>
		public bool IsNew
		{
			get { return _IsNew; }
			// A caller that builds an object by hand for a row that already exists must set this
			// to false before Save. Otherwise Save issues an INSERT carrying the existing key
			// values.
			set { _IsNew = value; }
		}

		#endregion //fine REGION PROPRIETA' pubbliche

		#region COSTRUTTORI

		/// <summary>
		/// Three flag strings start as "N" and codditt and AziendaBusiness as "", while every other
		/// field starts null. GetByReaderRow builds its objects through this constructor, so these
		/// defaults survive wherever the row holds NULL. For example, a row whose
		/// DaArchiviazioneConBarcode is NULL is read back as "N".
		/// </summary>
		public BUS_SalvataggioDoc() 
		{
			_IsNew = true;
			_DaArchiviazioneAutomatica = "N";
			_codditt = "";
			_DaAssociazioneDifferita = "N";
			_AziendaBusiness = "";
			_DaArchiviazioneConBarcode = "N";
		}

		#endregion

		#region Data reading

		/// <summary>
		/// Builds one object from the reader's current row. Every column is looked up by name, so
		/// the command must return all 56 named columns; a missing one makes the indexer throw
		/// IndexOutOfRangeException, which GetByDataReader then rewraps. Extra columns in the
		/// result are ignored.
		/// </summary>
		private static BUS_SalvataggioDoc GetByReaderRow(SqlDataReader rd) 
		{
			BUS_SalvataggioDoc obj = new BUS_SalvataggioDoc();

			 if (rd["Id"] != DBNull.Value)
			 {
				// Each value is assigned only after the DBNull test, because Convert.ToInt32
				// cannot turn DBNull into a number and would throw.
				obj.Id = Convert.ToInt32(rd["Id"]); 
			 }

			 if (rd["CodiceCategoria"] != DBNull.Value)
			 {
				obj.CodiceCategoria = Convert.ToInt32(rd["CodiceCategoria"]); 
			 }

			 if (rd["ChiaveRecordCategoria"] != DBNull.Value)
			 {
				obj.ChiaveRecordCategoria = Convert.ToInt32(rd["ChiaveRecordCategoria"]); 
			 }

			 if (rd["DaArchiviazioneAutomatica"] != DBNull.Value)
			 {
				// Strings are copied as Convert.ToString returns them, with no trimming, so any
				// trailing spaces the database sends are kept in the property.
				obj.DaArchiviazioneAutomatica = Convert.ToString(rd["DaArchiviazioneAutomatica"]); 
			 }

			 if (rd["codditt"] != DBNull.Value)
			 {
				obj.codditt = Convert.ToString(rd["codditt"]); 
			 }

			 if (rd["td_tipork"] != DBNull.Value)
			 {
				obj.td_tipork = Convert.ToString(rd["td_tipork"]); 
			 }

			 if (rd["td_anno"] != DBNull.Value)
			 {
				obj.td_anno = Convert.ToInt16(rd["td_anno"]); 
			 }

			 if (rd["td_serie"] != DBNull.Value)
			 {
				obj.td_serie = Convert.ToString(rd["td_serie"]); 
			 }

			 if (rd["td_numord"] != DBNull.Value)
			 {
				obj.td_numord = Convert.ToInt32(rd["td_numord"]); 
			 }

			 if (rd["tm_tipork"] != DBNull.Value)
			 {
				obj.tm_tipork = Convert.ToString(rd["tm_tipork"]); 
			 }

			 if (rd["tm_anno"] != DBNull.Value)
			 {
				obj.tm_anno = Convert.ToInt16(rd["tm_anno"]); 
			 }

			 if (rd["tm_serie"] != DBNull.Value)
			 {
				obj.tm_serie = Convert.ToString(rd["tm_serie"]); 
			 }

			 if (rd["tm_numdoc"] != DBNull.Value)
			 {
				obj.tm_numdoc = Convert.ToInt32(rd["tm_numdoc"]); 
			 }

			 if (rd["ar_codart"] != DBNull.Value)
			 {
				obj.ar_codart = Convert.ToString(rd["ar_codart"]); 
			 }

			 if (rd["an_conto"] != DBNull.Value)
			 {
				obj.an_conto = Convert.ToInt32(rd["an_conto"]); 
			 }

			 if (rd["pn_datreg"] != DBNull.Value)
			 {
				// Read back as a DateTime, so the string form in pn_datreg_Str is only produced
				// when that property is read.
				obj.pn_datreg = Convert.ToDateTime(rd["pn_datreg"]); 
			 }

			 if (rd["pn_numreg"] != DBNull.Value)
			 {
				obj.pn_numreg = Convert.ToInt32(rd["pn_numreg"]); 
			 }

			 if (rd["DaAssociazioneDifferita"] != DBNull.Value)
			 {
				obj.DaAssociazioneDifferita = Convert.ToString(rd["DaAssociazioneDifferita"]); 
			 }

			 if (rd["td_numrda"] != DBNull.Value)
			 {
				obj.td_numrda = Convert.ToInt32(rd["td_numrda"]); 
			 }

			 if (rd["to_rdotipork"] != DBNull.Value)
			 {
				obj.to_rdotipork = Convert.ToString(rd["to_rdotipork"]); 
			 }

			 if (rd["to_rdoanno"] != DBNull.Value)
			 {
				obj.to_rdoanno = Convert.ToInt16(rd["to_rdoanno"]); 
			 }

			 if (rd["to_rdoserie"] != DBNull.Value)
			 {
				obj.to_rdoserie = Convert.ToString(rd["to_rdoserie"]); 
			 }

			 if (rd["to_rdonum"] != DBNull.Value)
			 {
				obj.to_rdonum = Convert.ToInt32(rd["to_rdonum"]); 
			 }

			 if (rd["co_comme"] != DBNull.Value)
			 {
				obj.co_comme = Convert.ToInt32(rd["co_comme"]); 
			 }

			 if (rd["tb_codcage"] != DBNull.Value)
			 {
				obj.tb_codcage = Convert.ToInt16(rd["tb_codcage"]); 
			 }

			 if (rd["AziendaBusiness"] != DBNull.Value)
			 {
				obj.AziendaBusiness = Convert.ToString(rd["AziendaBusiness"]); 
			 }

			 if (rd["DaArchiviazioneConBarcode"] != DBNull.Value)
			 {
				obj.DaArchiviazioneConBarcode = Convert.ToString(rd["DaArchiviazioneConBarcode"]); 
			 }

			 if (rd["td_vers"] != DBNull.Value)
			 {
				obj.td_vers = Convert.ToInt32(rd["td_vers"]); 
			 }

			 if (rd["le_codlead"] != DBNull.Value)
			 {
				obj.le_codlead = Convert.ToInt32(rd["le_codlead"]); 
			 }

			 if (rd["op_codoppo"] != DBNull.Value)
			 {
				obj.op_codoppo = Convert.ToInt32(rd["op_codoppo"]); 
			 }

			 if (rd["PRINCIPALE"] != DBNull.Value)
			 {
				obj.PRINCIPALE = Convert.ToString(rd["PRINCIPALE"]); 
			 }

			 if (rd["MO_TIPORK"] != DBNull.Value)
			 {
				obj.MO_TIPORK = Convert.ToString(rd["MO_TIPORK"]); 
			 }

			 if (rd["MO_ANNO"] != DBNull.Value)
			 {
				obj.MO_ANNO = Convert.ToInt16(rd["MO_ANNO"]); 
			 }

			 if (rd["MO_SERIE"] != DBNull.Value)
			 {
				obj.MO_SERIE = Convert.ToString(rd["MO_SERIE"]); 
			 }

			 if (rd["MO_NUMORD"] != DBNull.Value)
			 {
				obj.MO_NUMORD = Convert.ToInt32(rd["MO_NUMORD"]); 
			 }

			 if (rd["MO_RIGA"] != DBNull.Value)
			 {
				obj.MO_RIGA = Convert.ToInt32(rd["MO_RIGA"]); 
			 }

			 if (rd["MM_TIPORK"] != DBNull.Value)
			 {
				obj.MM_TIPORK = Convert.ToString(rd["MM_TIPORK"]); 
			 }

			 if (rd["MM_ANNO"] != DBNull.Value)
			 {
				obj.MM_ANNO = Convert.ToInt16(rd["MM_ANNO"]); 
			 }

			 if (rd["MM_SERIE"] != DBNull.Value)
			 {
				obj.MM_SERIE = Convert.ToString(rd["MM_SERIE"]); 
			 }

			 if (rd["MM_NUMDOC"] != DBNull.Value)
			 {
				obj.MM_NUMDOC = Convert.ToInt32(rd["MM_NUMDOC"]); 
			 }

			 if (rd["MM_RIGA"] != DBNull.Value)
			 {
				obj.MM_RIGA = Convert.ToInt32(rd["MM_RIGA"]); 
			 }

			 if (rd["MO_VERS"] != DBNull.Value)
			 {
				obj.MO_VERS = Convert.ToInt32(rd["MO_VERS"]); 
			 }

			 if (rd["alo_lotto"] != DBNull.Value)
			 {
				obj.alo_lotto = Convert.ToInt32(rd["alo_lotto"]); 
			 }

			 if (rd["alo_codart"] != DBNull.Value)
			 {
				obj.alo_codart = Convert.ToString(rd["alo_codart"]); 
			 }

			 if (rd["alo_codalf"] != DBNull.Value)
			 {
				obj.alo_codalf = Convert.ToString(rd["alo_codalf"]); 
			 }

			 if (rd["IdAssociazioneMultifile"] != DBNull.Value)
			 {
				obj.IdAssociazioneMultifile = Convert.ToInt32(rd["IdAssociazioneMultifile"]); 
			 }

			 if (rd["tb_codcena"] != DBNull.Value)
			 {
				obj.tb_codcena = Convert.ToInt16(rd["tb_codcena"]); 
			 }

			 if (rd["ae_codcesp"] != DBNull.Value)
			 {
				obj.ae_codcesp = Convert.ToInt32(rd["ae_codcesp"]); 
			 }

			 if (rd["rl_matric"] != DBNull.Value)
			 {
				obj.rl_matric = Convert.ToString(rd["rl_matric"]); 
			 }

			 if (rd["op_codchia"] != DBNull.Value)
			 {
				obj.op_codchia = Convert.ToInt32(rd["op_codchia"]); 
			 }

			 if (rd["ap_codattp"] != DBNull.Value)
			 {
				obj.ap_codattp = Convert.ToInt32(rd["ap_codattp"]); 
			 }

			 if (rd["tb_codprob"] != DBNull.Value)
			 {
				obj.tb_codprob = Convert.ToInt32(rd["tb_codprob"]); 
			 }

			 if (rd["nnc_numcontr"] != DBNull.Value)
			 {
				obj.nnc_numcontr = Convert.ToInt32(rd["nnc_numcontr"]); 
			 }

			 if (rd["CodAnagra"] != DBNull.Value)
			 {
				obj.CodAnagra = Convert.ToInt32(rd["CodAnagra"]); 
			 }

			 if (rd["tb_codvett"] != DBNull.Value)
			 {
				obj.tb_codvett = Convert.ToInt16(rd["tb_codvett"]); 
			 }

			 if (rd["em_idmsgest"] != DBNull.Value)
			 {
				obj.em_idmsgest = Convert.ToString(rd["em_idmsgest"]); 
			 }
			// Set last, after all columns are copied, so a later Save on this object updates the
			// loaded row instead of inserting a copy.
			obj.IsNew = false;
			return obj;
		}

		/// <summary>
		/// Reads every row of the table, unfiltered and unordered, into a collection through
		/// GetByDataReader.
		/// </summary>
		public static BUS_SalvataggioDoc_Collection GetAllCollection()
		{
			return BUS_SalvataggioDoc.GetByDataReader(new SqlCommand("SELECT * FROM BUS_SalvataggioDoc "));
		}

		/// <summary>
		/// ColsOrder goes into the SQL text itself, not into a parameter, after PulisciColsOrder
		/// has removed every character outside its allowed set. For example, "td_anno DESC, Id"
		/// passes through unchanged.
		/// </summary>
		public static BUS_SalvataggioDoc_Collection GetAllCollection_Ord(string ColsOrder)
		{
			return BUS_SalvataggioDoc.GetByDataReader(new SqlCommand("SELECT * FROM BUS_SalvataggioDoc ORDER BY " + PulisciColsOrder(ColsOrder) + " "));
		}

		/// <summary>
		/// Same full read as GetAllCollection, but TnetSql.ExecuteReader returns a DataTable and no
		/// objects are built, so neither IsNew nor the constructor defaults apply to its rows.
		/// </summary>
		public static System.Data.DataTable GetAllDatatable()
		{
			return TnetSql.ExecuteReader("SELECT * FROM BUS_SalvataggioDoc");
		}
		/// <summary>
		/// Ordered DataTable variant; ColsOrder goes through the same PulisciColsOrder filter as
		/// GetAllCollection_Ord.
		/// </summary>
		public static System.Data.DataTable GetAllDatatable_Ord(string ColsOrder)
		{
			return TnetSql.ExecuteReader("SELECT * FROM BUS_SalvataggioDoc ORDER BY " + PulisciColsOrder(ColsOrder) + " ");
		}
		/// <summary>
		/// Runs any SELECT on a new connection built from TnetSql.ConnectionString, replacing
		/// whatever connection cmd already had, and turns each row into an object. The command must
		/// return every column GetByReaderRow reads. Open is called before the try block, so a
		/// failure there propagates unchanged, while errors during execution or mapping are
		/// rewrapped.
		/// </summary>
		public static BUS_SalvataggioDoc_Collection GetByDataReader(SqlCommand cmd)
		{
			BUS_SalvataggioDoc_Collection coll = new BUS_SalvataggioDoc_Collection();

			SqlConnection conn = new SqlConnection(TnetSql.ConnectionString);
			SqlDataReader rd = null;
			cmd.Connection = conn;
			conn.Open();
			// Only the first row is probed for a totaleRigheQuery column; its value is stored once
			// in TotaleRighePerPaginazione.
			bool PrimaRiga = true;
			try
			{
				rd = cmd.ExecuteReader();
				while (rd.Read())
				{
					if (PrimaRiga)
					{
						PrimaRiga = false;
						// When the column is absent, or its value is not a boxed int (the direct
						// cast fails for DBNull or bigint), the empty catch swallows the error.
						// TotaleRighePerPaginazione is then left as the collection set it, and the
						// row is still added.
						try{coll.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];}catch{}
					}
					coll.Add(BUS_SalvataggioDoc.GetByReaderRow(rd));
				}
			}
			catch (SqlException err)
			{
				// Both handlers rethrow a plain Exception with the same message and the original
				// as InnerException. Callers that catch SqlException specifically will not see it
				// at the top level.
				throw new Exception(err.Message, err);
			}
			catch (Exception err)
			{
				throw new Exception(err.Message, err);
			}
			finally
			{
				// rd stays null when ExecuteReader itself throws, hence the null check before
				// Close. The connection is then closed and disposed on every path that reaches
				// this block.
				if (rd != null && ! (rd.IsClosed)) rd.Close();
				conn.Close();
				conn.Dispose();
			}

			return coll;
		}
		#endregion
		//------------------------------------------------
		#region GetByPk

		public static BUS_SalvataggioDoc GetByPk(object par_Id, object par_CodiceCategoria, object par_ChiaveRecordCategoria)
		{
			// The filter gets one equality condition per key column, all three built by
			// BUS_SalvataggioDoc_Query from the untyped arguments.
			BUS_SalvataggioDoc_Query Qry = new BUS_SalvataggioDoc_Query();

			Qry.AddWhereUguale("Id",par_Id);
			Qry.AddWhereUguale("CodiceCategoria",par_CodiceCategoria);
			Qry.AddWhereUguale("ChiaveRecordCategoria",par_ChiaveRecordCategoria);

			BUS_SalvataggioDoc_Collection coll = Qry.GetCollection();

			// If several rows match, the first one returned is used; no match gives null rather
			// than an exception.
			if (coll.Count > 0)
			{return coll[0];}
			else
			{return null;}
		}

		#endregion
		//------------------------------------------------
		#region Insert

		private  void AddParameters(SqlCommand cmd)
		{
			// Every field becomes a named parameter by the same pattern: a missing value turns
			// into DBNull.Value, then SqlDbType is set explicitly, because a parameter built from
			// DBNull does not carry the column's type. INSERT and UPDATE both use this full set,
			// including the key parameters that UPDATE uses only in its WHERE clause.
			SqlParameter prm_Id ;
			if(this._Id.HasValue==false)
			{
				prm_Id = new SqlParameter("@Id", DBNull.Value);
			}
			else 
			{
				// Boxing a Nullable that has a value yields the plain underlying int, so SqlClient
				// receives an ordinary Int32.
				prm_Id = new SqlParameter("@Id",this._Id);
			}
			// Setting SqlDbType after construction replaces any type inferred from the value, so
			// the parameter is Int whether it holds a number or DBNull.
			prm_Id.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(prm_Id);

			SqlParameter prm_CodiceCategoria ;
			if(this._CodiceCategoria.HasValue==false)
			{
				prm_CodiceCategoria = new SqlParameter("@CodiceCategoria", DBNull.Value);
			}
			else 
			{
				prm_CodiceCategoria = new SqlParameter("@CodiceCategoria",this._CodiceCategoria);
			}
			prm_CodiceCategoria.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(prm_CodiceCategoria);

			SqlParameter prm_ChiaveRecordCategoria ;
			if(this._ChiaveRecordCategoria.HasValue==false)
			{
				prm_ChiaveRecordCategoria = new SqlParameter("@ChiaveRecordCategoria", DBNull.Value);
			}
			else 
			{
				prm_ChiaveRecordCategoria = new SqlParameter("@ChiaveRecordCategoria",this._ChiaveRecordCategoria);
			}
			prm_ChiaveRecordCategoria.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(prm_ChiaveRecordCategoria);

			SqlParameter prm_DaArchiviazioneAutomatica ;
			if(this._DaArchiviazioneAutomatica==null)
			{
				prm_DaArchiviazioneAutomatica = new SqlParameter("@DaArchiviazioneAutomatica", DBNull.Value);
			}
			else 
			{
				prm_DaArchiviazioneAutomatica = new SqlParameter("@DaArchiviazioneAutomatica",this._DaArchiviazioneAutomatica);
			}
			// Strings are sent as NVarChar with no Size set, so SqlClient takes the size from the
			// value. Length limits are enforced beforehand by Verifica, not by the parameter.
			prm_DaArchiviazioneAutomatica.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(prm_DaArchiviazioneAutomatica);

			SqlParameter prm_codditt ;
			if(this._codditt==null)
			{
				prm_codditt = new SqlParameter("@codditt", DBNull.Value);
			}
			else 
			{
				prm_codditt = new SqlParameter("@codditt",this._codditt);
			}
			prm_codditt.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(prm_codditt);

			SqlParameter prm_td_tipork ;
			if(this._td_tipork==null)
			{
				prm_td_tipork = new SqlParameter("@td_tipork", DBNull.Value);
			}
			else 
			{
				prm_td_tipork = new SqlParameter("@td_tipork",this._td_tipork);
			}
			prm_td_tipork.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(prm_td_tipork);

			SqlParameter prm_td_anno ;
			if(this._td_anno.HasValue==false)
			{
				prm_td_anno = new SqlParameter("@td_anno", DBNull.Value);
			}
			else 
			{
				prm_td_anno = new SqlParameter("@td_anno",this._td_anno);
			}
			prm_td_anno.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(prm_td_anno);

			SqlParameter prm_td_serie ;
			if(this._td_serie==null)
			{
				prm_td_serie = new SqlParameter("@td_serie", DBNull.Value);
			}
			else 
			{
				prm_td_serie = new SqlParameter("@td_serie",this._td_serie);
			}
			prm_td_serie.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(prm_td_serie);

			SqlParameter prm_td_numord ;
			if(this._td_numord.HasValue==false)
			{
				prm_td_numord = new SqlParameter("@td_numord", DBNull.Value);
			}
			else 
			{
				prm_td_numord = new SqlParameter("@td_numord",this._td_numord);
			}
			prm_td_numord.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(prm_td_numord);

			SqlParameter prm_tm_tipork ;
			if(this._tm_tipork==null)
			{
				prm_tm_tipork = new SqlParameter("@tm_tipork", DBNull.Value);
			}
			else 
			{
				prm_tm_tipork = new SqlParameter("@tm_tipork",this._tm_tipork);
			}
			prm_tm_tipork.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(prm_tm_tipork);

			SqlParameter prm_tm_anno ;
			if(this._tm_anno.HasValue==false)
			{
				prm_tm_anno = new SqlParameter("@tm_anno", DBNull.Value);
			}
			else 
			{
				prm_tm_anno = new SqlParameter("@tm_anno",this._tm_anno);
			}
			prm_tm_anno.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(prm_tm_anno);

			SqlParameter prm_tm_serie ;
			if(this._tm_serie==null)
			{
				prm_tm_serie = new SqlParameter("@tm_serie", DBNull.Value);
			}
			else 
			{
				prm_tm_serie = new SqlParameter("@tm_serie",this._tm_serie);
			}
			prm_tm_serie.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(prm_tm_serie);

			SqlParameter prm_tm_numdoc ;
			if(this._tm_numdoc.HasValue==false)
			{
				prm_tm_numdoc = new SqlParameter("@tm_numdoc", DBNull.Value);
			}
			else 
			{
				prm_tm_numdoc = new SqlParameter("@tm_numdoc",this._tm_numdoc);
			}
			prm_tm_numdoc.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(prm_tm_numdoc);

			SqlParameter prm_ar_codart ;
			if(this._ar_codart==null)
			{
				prm_ar_codart = new SqlParameter("@ar_codart", DBNull.Value);
			}
			else 
			{
				prm_ar_codart = new SqlParameter("@ar_codart",this._ar_codart);
			}
			prm_ar_codart.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(prm_ar_codart);

			SqlParameter prm_an_conto ;
			if(this._an_conto.HasValue==false)
			{
				prm_an_conto = new SqlParameter("@an_conto", DBNull.Value);
			}
			else 
			{
				prm_an_conto = new SqlParameter("@an_conto",this._an_conto);
			}
			prm_an_conto.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(prm_an_conto);

			SqlParameter prm_pn_datreg ;
			if(this._pn_datreg.HasValue==false)
			{
				prm_pn_datreg = new SqlParameter("@pn_datreg", DBNull.Value);
			}
			else 
			{
				prm_pn_datreg = new SqlParameter("@pn_datreg",this._pn_datreg);
			}
			// SqlDbType.DateTime covers a narrower range than .NET DateTime, so a value such as
			// DateTime.MinValue in _pn_datreg is rejected when the command executes, not here.
			prm_pn_datreg.SqlDbType = SqlDbType.DateTime;
			cmd.Parameters.Add(prm_pn_datreg);

			SqlParameter prm_pn_numreg ;
			if(this._pn_numreg.HasValue==false)
			{
				prm_pn_numreg = new SqlParameter("@pn_numreg", DBNull.Value);
			}
			else 
			{
				prm_pn_numreg = new SqlParameter("@pn_numreg",this._pn_numreg);
			}
			prm_pn_numreg.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(prm_pn_numreg);

			SqlParameter prm_DaAssociazioneDifferita ;
			if(this._DaAssociazioneDifferita==null)
			{
				prm_DaAssociazioneDifferita = new SqlParameter("@DaAssociazioneDifferita", DBNull.Value);
			}
			else 
			{
				prm_DaAssociazioneDifferita = new SqlParameter("@DaAssociazioneDifferita",this._DaAssociazioneDifferita);
			}
			prm_DaAssociazioneDifferita.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(prm_DaAssociazioneDifferita);

			SqlParameter prm_td_numrda ;
			if(this._td_numrda.HasValue==false)
			{
				prm_td_numrda = new SqlParameter("@td_numrda", DBNull.Value);
			}
			else 
			{
				prm_td_numrda = new SqlParameter("@td_numrda",this._td_numrda);
			}
			prm_td_numrda.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(prm_td_numrda);

			SqlParameter prm_to_rdotipork ;
			if(this._to_rdotipork==null)
			{
				prm_to_rdotipork = new SqlParameter("@to_rdotipork", DBNull.Value);
			}
			else 
			{
				prm_to_rdotipork = new SqlParameter("@to_rdotipork",this._to_rdotipork);
			}
			prm_to_rdotipork.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(prm_to_rdotipork);

			SqlParameter prm_to_rdoanno ;
			if(this._to_rdoanno.HasValue==false)
			{
				prm_to_rdoanno = new SqlParameter("@to_rdoanno", DBNull.Value);
			}
			else 
			{
				prm_to_rdoanno = new SqlParameter("@to_rdoanno",this._to_rdoanno);
			}
			prm_to_rdoanno.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(prm_to_rdoanno);

			SqlParameter prm_to_rdoserie ;
			if(this._to_rdoserie==null)
			{
				prm_to_rdoserie = new SqlParameter("@to_rdoserie", DBNull.Value);
			}
			else 
			{
				prm_to_rdoserie = new SqlParameter("@to_rdoserie",this._to_rdoserie);
			}
			prm_to_rdoserie.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(prm_to_rdoserie);

			SqlParameter prm_to_rdonum ;
			if(this._to_rdonum.HasValue==false)
			{
				prm_to_rdonum = new SqlParameter("@to_rdonum", DBNull.Value);
			}
			else 
			{
				prm_to_rdonum = new SqlParameter("@to_rdonum",this._to_rdonum);
			}
			prm_to_rdonum.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(prm_to_rdonum);

			SqlParameter prm_co_comme ;
			if(this._co_comme.HasValue==false)
			{
				prm_co_comme = new SqlParameter("@co_comme", DBNull.Value);
			}
			else 
			{
				prm_co_comme = new SqlParameter("@co_comme",this._co_comme);
			}
			prm_co_comme.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(prm_co_comme);

			SqlParameter prm_tb_codcage ;
			if(this._tb_codcage.HasValue==false)
			{
				prm_tb_codcage = new SqlParameter("@tb_codcage", DBNull.Value);
			}
			else 
			{
				prm_tb_codcage = new SqlParameter("@tb_codcage",this._tb_codcage);
			}
			prm_tb_codcage.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(prm_tb_codcage);

			SqlParameter prm_AziendaBusiness ;
			if(this._AziendaBusiness==null)
			{
				prm_AziendaBusiness = new SqlParameter("@AziendaBusiness", DBNull.Value);
			}
			else 
			{
				prm_AziendaBusiness = new SqlParameter("@AziendaBusiness",this._AziendaBusiness);
			}
			prm_AziendaBusiness.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(prm_AziendaBusiness);

			SqlParameter prm_DaArchiviazioneConBarcode ;
			if(this._DaArchiviazioneConBarcode==null)
			{
				prm_DaArchiviazioneConBarcode = new SqlParameter("@DaArchiviazioneConBarcode", DBNull.Value);
			}
			else 
			{
				prm_DaArchiviazioneConBarcode = new SqlParameter("@DaArchiviazioneConBarcode",this._DaArchiviazioneConBarcode);
			}
			prm_DaArchiviazioneConBarcode.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(prm_DaArchiviazioneConBarcode);

			SqlParameter prm_td_vers ;
			if(this._td_vers.HasValue==false)
			{
				prm_td_vers = new SqlParameter("@td_vers", DBNull.Value);
			}
			else 
			{
				prm_td_vers = new SqlParameter("@td_vers",this._td_vers);
			}
			prm_td_vers.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(prm_td_vers);

			SqlParameter prm_le_codlead ;
			if(this._le_codlead.HasValue==false)
			{
				prm_le_codlead = new SqlParameter("@le_codlead", DBNull.Value);
			}
			else 
			{
				prm_le_codlead = new SqlParameter("@le_codlead",this._le_codlead);
			}
			prm_le_codlead.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(prm_le_codlead);

			SqlParameter prm_op_codoppo ;
			if(this._op_codoppo.HasValue==false)
			{
				prm_op_codoppo = new SqlParameter("@op_codoppo", DBNull.Value);
			}
			else 
			{
				prm_op_codoppo = new SqlParameter("@op_codoppo",this._op_codoppo);
			}
			prm_op_codoppo.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(prm_op_codoppo);

			SqlParameter prm_PRINCIPALE ;
			if(this._PRINCIPALE==null)
			{
				prm_PRINCIPALE = new SqlParameter("@PRINCIPALE", DBNull.Value);
			}
			else 
			{
				prm_PRINCIPALE = new SqlParameter("@PRINCIPALE",this._PRINCIPALE);
			}
			prm_PRINCIPALE.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(prm_PRINCIPALE);

			SqlParameter prm_MO_TIPORK ;
			if(this._MO_TIPORK==null)
			{
				prm_MO_TIPORK = new SqlParameter("@MO_TIPORK", DBNull.Value);
			}
			else 
			{
				prm_MO_TIPORK = new SqlParameter("@MO_TIPORK",this._MO_TIPORK);
			}
			prm_MO_TIPORK.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(prm_MO_TIPORK);

			SqlParameter prm_MO_ANNO ;
			if(this._MO_ANNO.HasValue==false)
			{
				prm_MO_ANNO = new SqlParameter("@MO_ANNO", DBNull.Value);
			}
			else 
			{
				prm_MO_ANNO = new SqlParameter("@MO_ANNO",this._MO_ANNO);
			}
			prm_MO_ANNO.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(prm_MO_ANNO);

			SqlParameter prm_MO_SERIE ;
			if(this._MO_SERIE==null)
			{
				prm_MO_SERIE = new SqlParameter("@MO_SERIE", DBNull.Value);
			}
			else 
			{
				prm_MO_SERIE = new SqlParameter("@MO_SERIE",this._MO_SERIE);
			}
			prm_MO_SERIE.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(prm_MO_SERIE);

			SqlParameter prm_MO_NUMORD ;
			if(this._MO_NUMORD.HasValue==false)
			{
				prm_MO_NUMORD = new SqlParameter("@MO_NUMORD", DBNull.Value);
			}
			else 
			{
				prm_MO_NUMORD = new SqlParameter("@MO_NUMORD",this._MO_NUMORD);
			}
			prm_MO_NUMORD.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(prm_MO_NUMORD);

			SqlParameter prm_MO_RIGA ;
			if(this._MO_RIGA.HasValue==false)
			{
				prm_MO_RIGA = new SqlParameter("@MO_RIGA", DBNull.Value);
			}
			else 
			{
				prm_MO_RIGA = new SqlParameter("@MO_RIGA",this._MO_RIGA);
			}
			prm_MO_RIGA.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(prm_MO_RIGA);

			SqlParameter prm_MM_TIPORK ;
			if(this._MM_TIPORK==null)
			{
				prm_MM_TIPORK = new SqlParameter("@MM_TIPORK", DBNull.Value);
			}
			else 
			{
				prm_MM_TIPORK = new SqlParameter("@MM_TIPORK",this._MM_TIPORK);
			}
			prm_MM_TIPORK.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(prm_MM_TIPORK);

			SqlParameter prm_MM_ANNO ;
			if(this._MM_ANNO.HasValue==false)
			{
				prm_MM_ANNO = new SqlParameter("@MM_ANNO", DBNull.Value);
			}
			else 
			{
				prm_MM_ANNO = new SqlParameter("@MM_ANNO",this._MM_ANNO);
			}
			prm_MM_ANNO.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(prm_MM_ANNO);

			SqlParameter prm_MM_SERIE ;
			if(this._MM_SERIE==null)
			{
				prm_MM_SERIE = new SqlParameter("@MM_SERIE", DBNull.Value);
			}
			else 
			{
				prm_MM_SERIE = new SqlParameter("@MM_SERIE",this._MM_SERIE);
			}
			prm_MM_SERIE.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(prm_MM_SERIE);

			SqlParameter prm_MM_NUMDOC ;
			if(this._MM_NUMDOC.HasValue==false)
			{
				prm_MM_NUMDOC = new SqlParameter("@MM_NUMDOC", DBNull.Value);
			}
			else 
			{
				prm_MM_NUMDOC = new SqlParameter("@MM_NUMDOC",this._MM_NUMDOC);
			}
			prm_MM_NUMDOC.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(prm_MM_NUMDOC);

			SqlParameter prm_MM_RIGA ;
			if(this._MM_RIGA.HasValue==false)
			{
				prm_MM_RIGA = new SqlParameter("@MM_RIGA", DBNull.Value);
			}
			else 
			{
				prm_MM_RIGA = new SqlParameter("@MM_RIGA",this._MM_RIGA);
			}
			prm_MM_RIGA.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(prm_MM_RIGA);

			SqlParameter prm_MO_VERS ;
			if(this._MO_VERS.HasValue==false)
			{
				prm_MO_VERS = new SqlParameter("@MO_VERS", DBNull.Value);
			}
			else 
			{
				prm_MO_VERS = new SqlParameter("@MO_VERS",this._MO_VERS);
			}
			prm_MO_VERS.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(prm_MO_VERS);

			SqlParameter prm_alo_lotto ;
			if(this._alo_lotto.HasValue==false)
			{
				prm_alo_lotto = new SqlParameter("@alo_lotto", DBNull.Value);
			}
			else 
			{
				prm_alo_lotto = new SqlParameter("@alo_lotto",this._alo_lotto);
			}
			prm_alo_lotto.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(prm_alo_lotto);

			SqlParameter prm_alo_codart ;
			if(this._alo_codart==null)
			{
				prm_alo_codart = new SqlParameter("@alo_codart", DBNull.Value);
			}
			else 
			{
				prm_alo_codart = new SqlParameter("@alo_codart",this._alo_codart);
			}
			prm_alo_codart.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(prm_alo_codart);

			SqlParameter prm_alo_codalf ;
			if(this._alo_codalf==null)
			{
				prm_alo_codalf = new SqlParameter("@alo_codalf", DBNull.Value);
			}
			else 
			{
				prm_alo_codalf = new SqlParameter("@alo_codalf",this._alo_codalf);
			}
			prm_alo_codalf.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(prm_alo_codalf);

			SqlParameter prm_IdAssociazioneMultifile ;
			if(this._IdAssociazioneMultifile.HasValue==false)
			{
				prm_IdAssociazioneMultifile = new SqlParameter("@IdAssociazioneMultifile", DBNull.Value);
			}
			else 
			{
				prm_IdAssociazioneMultifile = new SqlParameter("@IdAssociazioneMultifile",this._IdAssociazioneMultifile);
			}
			prm_IdAssociazioneMultifile.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(prm_IdAssociazioneMultifile);

			SqlParameter prm_tb_codcena ;
			if(this._tb_codcena.HasValue==false)
			{
				prm_tb_codcena = new SqlParameter("@tb_codcena", DBNull.Value);
			}
			else 
			{
				prm_tb_codcena = new SqlParameter("@tb_codcena",this._tb_codcena);
			}
			prm_tb_codcena.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(prm_tb_codcena);

			SqlParameter prm_ae_codcesp ;
			if(this._ae_codcesp.HasValue==false)
			{
				prm_ae_codcesp = new SqlParameter("@ae_codcesp", DBNull.Value);
			}
			else 
			{
				prm_ae_codcesp = new SqlParameter("@ae_codcesp",this._ae_codcesp);
			}
			prm_ae_codcesp.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(prm_ae_codcesp);

			SqlParameter prm_rl_matric ;
			if(this._rl_matric==null)
			{
				prm_rl_matric = new SqlParameter("@rl_matric", DBNull.Value);
			}
			else 
			{
				prm_rl_matric = new SqlParameter("@rl_matric",this._rl_matric);
			}
			prm_rl_matric.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(prm_rl_matric);

			SqlParameter prm_op_codchia ;
			if(this._op_codchia.HasValue==false)
			{
				prm_op_codchia = new SqlParameter("@op_codchia", DBNull.Value);
			}
			else 
			{
				prm_op_codchia = new SqlParameter("@op_codchia",this._op_codchia);
			}
			prm_op_codchia.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(prm_op_codchia);

			SqlParameter prm_ap_codattp ;
			if(this._ap_codattp.HasValue==false)
			{
				prm_ap_codattp = new SqlParameter("@ap_codattp", DBNull.Value);
			}
			else 
			{
				prm_ap_codattp = new SqlParameter("@ap_codattp",this._ap_codattp);
			}
			prm_ap_codattp.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(prm_ap_codattp);

			SqlParameter prm_tb_codprob ;
			if(this._tb_codprob.HasValue==false)
			{
				prm_tb_codprob = new SqlParameter("@tb_codprob", DBNull.Value);
			}
			else 
			{
				prm_tb_codprob = new SqlParameter("@tb_codprob",this._tb_codprob);
			}
			prm_tb_codprob.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(prm_tb_codprob);

			SqlParameter prm_nnc_numcontr ;
			if(this._nnc_numcontr.HasValue==false)
			{
				prm_nnc_numcontr = new SqlParameter("@nnc_numcontr", DBNull.Value);
			}
			else 
			{
				prm_nnc_numcontr = new SqlParameter("@nnc_numcontr",this._nnc_numcontr);
			}
			prm_nnc_numcontr.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(prm_nnc_numcontr);

			SqlParameter prm_CodAnagra ;
			if(this._CodAnagra.HasValue==false)
			{
				prm_CodAnagra = new SqlParameter("@CodAnagra", DBNull.Value);
			}
			else 
			{
				prm_CodAnagra = new SqlParameter("@CodAnagra",this._CodAnagra);
			}
			prm_CodAnagra.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(prm_CodAnagra);

			SqlParameter prm_tb_codvett ;
			if(this._tb_codvett.HasValue==false)
			{
				prm_tb_codvett = new SqlParameter("@tb_codvett", DBNull.Value);
			}
			else 
			{
				prm_tb_codvett = new SqlParameter("@tb_codvett",this._tb_codvett);
			}
			prm_tb_codvett.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(prm_tb_codvett);

			// Last parameter. A new column needs a matching block here, an entry in both SQL
			// texts, a read in GetByReaderRow and, for strings, limits in Verifica and GetLength.
			SqlParameter prm_em_idmsgest ;
			if(this._em_idmsgest==null)
			{
				prm_em_idmsgest = new SqlParameter("@em_idmsgest", DBNull.Value);
			}
			else 
			{
				prm_em_idmsgest = new SqlParameter("@em_idmsgest",this._em_idmsgest);
			}
			prm_em_idmsgest.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(prm_em_idmsgest);

		}

		/// <summary>
		/// Verifica runs first, so an over-long string throws before any SQL is built. The returned
		/// command has no connection; Insert or the caller runs it. All 56 columns, including the
		/// three key columns, are written from the object, so Id must already hold the intended
		/// value.
		/// </summary>
		public SqlCommand GetInsertCommand()
		{
			// *** Validations ***
			Verifica();

			//create the command object
			SqlCommand cmd = new SqlCommand();

			// add parameters to command
			AddParameters(cmd);

			// SqlClient binds parameters by name, so only each column's pairing with its @-name
			// matters, not the order of the blocks in AddParameters.
			cmd.CommandText = "INSERT INTO BUS_SalvataggioDoc" + 
				"(Id, CodiceCategoria, ChiaveRecordCategoria, DaArchiviazioneAutomatica, codditt, td_tipork, td_anno, td_serie, td_numord, tm_tipork, tm_anno, tm_serie, tm_numdoc, ar_codart, an_conto, pn_datreg, pn_numreg, DaAssociazioneDifferita, td_numrda, to_rdotipork, to_rdoanno, to_rdoserie, to_rdonum, co_comme, tb_codcage, AziendaBusiness, DaArchiviazioneConBarcode, td_vers, le_codlead, op_codoppo, PRINCIPALE, MO_TIPORK, MO_ANNO, MO_SERIE, MO_NUMORD, MO_RIGA, MM_TIPORK, MM_ANNO, MM_SERIE, MM_NUMDOC, MM_RIGA, MO_VERS, alo_lotto, alo_codart, alo_codalf, IdAssociazioneMultifile, tb_codcena, ae_codcesp, rl_matric, op_codchia, ap_codattp, tb_codprob, nnc_numcontr, CodAnagra, tb_codvett, em_idmsgest) " +
				"VALUES (@Id, @CodiceCategoria, @ChiaveRecordCategoria, @DaArchiviazioneAutomatica, @codditt, @td_tipork, @td_anno, @td_serie, @td_numord, @tm_tipork, @tm_anno, @tm_serie, @tm_numdoc, @ar_codart, @an_conto, @pn_datreg, @pn_numreg, @DaAssociazioneDifferita, @td_numrda, @to_rdotipork, @to_rdoanno, @to_rdoserie, @to_rdonum, @co_comme, @tb_codcage, @AziendaBusiness, @DaArchiviazioneConBarcode, @td_vers, @le_codlead, @op_codoppo, @PRINCIPALE, @MO_TIPORK, @MO_ANNO, @MO_SERIE, @MO_NUMORD, @MO_RIGA, @MM_TIPORK, @MM_ANNO, @MM_SERIE, @MM_NUMDOC, @MM_RIGA, @MO_VERS, @alo_lotto, @alo_codart, @alo_codalf, @IdAssociazioneMultifile, @tb_codcena, @ae_codcesp, @rl_matric, @op_codchia, @ap_codattp, @tb_codprob, @nnc_numcontr, @CodAnagra, @tb_codvett, @em_idmsgest)";

			return cmd;
		}

		/// <summary>
		/// inserisce il record trasportato nel database
		/// </summary>
		public int Insert()
		{
			// Passes back the integer TnetSql.ExecuteNonQuery returns for the INSERT and leaves
			// IsNew unchanged.
			return TnetSql.ExecuteNonQuery(this.GetInsertCommand());
		}
		#endregion
		//------------------------------------------------
		#region Update

		public SqlCommand GetUpdateCommand()
		{
			// *** Validations ***
			Verifica();
			//create the command object
			SqlCommand cmd = new SqlCommand();

			// add parameters to command
			AddParameters(cmd);

			// SET lists every column except the three key columns, which appear only in WHERE.
			// Changing Id, CodiceCategoria or ChiaveRecordCategoria on a loaded object makes
			// Update target another row, or none, instead of changing the key. An unset key field
			// compares with NULL and, under default ANSI_NULLS, matches nothing.
			cmd.CommandText = "UPDATE BUS_SalvataggioDoc " +
				"SET DaArchiviazioneAutomatica = @DaArchiviazioneAutomatica" + 
				",codditt = @codditt" + 
				",td_tipork = @td_tipork" + 
				",td_anno = @td_anno" + 
				",td_serie = @td_serie" + 
				",td_numord = @td_numord" + 
				",tm_tipork = @tm_tipork" + 
				",tm_anno = @tm_anno" + 
				",tm_serie = @tm_serie" + 
				",tm_numdoc = @tm_numdoc" + 
				",ar_codart = @ar_codart" + 
				",an_conto = @an_conto" + 
				",pn_datreg = @pn_datreg" + 
				",pn_numreg = @pn_numreg" + 
				",DaAssociazioneDifferita = @DaAssociazioneDifferita" + 
				",td_numrda = @td_numrda" + 
				",to_rdotipork = @to_rdotipork" + 
				",to_rdoanno = @to_rdoanno" + 
				",to_rdoserie = @to_rdoserie" + 
				",to_rdonum = @to_rdonum" + 
				",co_comme = @co_comme" + 
				",tb_codcage = @tb_codcage" + 
				",AziendaBusiness = @AziendaBusiness" + 
				",DaArchiviazioneConBarcode = @DaArchiviazioneConBarcode" + 
				",td_vers = @td_vers" + 
				",le_codlead = @le_codlead" + 
				",op_codoppo = @op_codoppo" + 
				",PRINCIPALE = @PRINCIPALE" + 
				",MO_TIPORK = @MO_TIPORK" + 
				",MO_ANNO = @MO_ANNO" + 
				",MO_SERIE = @MO_SERIE" + 
				",MO_NUMORD = @MO_NUMORD" + 
				",MO_RIGA = @MO_RIGA" + 
				",MM_TIPORK = @MM_TIPORK" + 
				",MM_ANNO = @MM_ANNO" + 
				",MM_SERIE = @MM_SERIE" + 
				",MM_NUMDOC = @MM_NUMDOC" + 
				",MM_RIGA = @MM_RIGA" + 
				",MO_VERS = @MO_VERS" + 
				",alo_lotto = @alo_lotto" + 
				",alo_codart = @alo_codart" + 
				",alo_codalf = @alo_codalf" + 
				",IdAssociazioneMultifile = @IdAssociazioneMultifile" + 
				",tb_codcena = @tb_codcena" + 
				",ae_codcesp = @ae_codcesp" + 
				",rl_matric = @rl_matric" + 
				",op_codchia = @op_codchia" + 
				",ap_codattp = @ap_codattp" + 
				",tb_codprob = @tb_codprob" + 
				",nnc_numcontr = @nnc_numcontr" + 
				",CodAnagra = @CodAnagra" + 
				",tb_codvett = @tb_codvett" + 
				",em_idmsgest = @em_idmsgest" +
				" WHERE Id = @Id AND CodiceCategoria = @CodiceCategoria AND ChiaveRecordCategoria = @ChiaveRecordCategoria";
			return cmd;
		}

		/// <summary>
		/// aggiorna il record corrispondente nel database 
		/// </summary>
		public int Update()
		{
			// The result of TnetSql.ExecuteNonQuery is passed back without being inspected here.
			return TnetSql.ExecuteNonQuery(this.GetUpdateCommand());
		}
		#endregion
		//------------------------------------------------
		#region Delete
		
		public SqlCommand GetDeleteCommand()
		{
			// Builds only the three key parameters rather than calling AddParameters, and skips
			// Verifica. A row can therefore be deleted even while other fields hold values
			// Verifica would reject.
			SqlCommand cmd = new SqlCommand();

			SqlParameter prm_Id ;
			if(this._Id.HasValue==false)
			{
				prm_Id = new SqlParameter("@Id", DBNull.Value);
			}
			else 
			{
				prm_Id = new SqlParameter("@Id",this._Id);
			}
			prm_Id.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(prm_Id);

			SqlParameter prm_CodiceCategoria ;
			if(this._CodiceCategoria.HasValue==false)
			{
				prm_CodiceCategoria = new SqlParameter("@CodiceCategoria", DBNull.Value);
			}
			else 
			{
				prm_CodiceCategoria = new SqlParameter("@CodiceCategoria",this._CodiceCategoria);
			}
			prm_CodiceCategoria.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(prm_CodiceCategoria);

			SqlParameter prm_ChiaveRecordCategoria ;
			if(this._ChiaveRecordCategoria.HasValue==false)
			{
				prm_ChiaveRecordCategoria = new SqlParameter("@ChiaveRecordCategoria", DBNull.Value);
			}
			else 
			{
				prm_ChiaveRecordCategoria = new SqlParameter("@ChiaveRecordCategoria",this._ChiaveRecordCategoria);
			}
			prm_ChiaveRecordCategoria.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(prm_ChiaveRecordCategoria);

			// The short DELETE form without FROM is valid T-SQL. The WHERE matches all three key
			// columns, so unset key fields delete nothing under default ANSI_NULLS.
			cmd.CommandText = "DELETE BUS_SalvataggioDoc" +
				" WHERE Id = @Id AND CodiceCategoria = @CodiceCategoria AND ChiaveRecordCategoria = @ChiaveRecordCategoria";
			return cmd;
		}

		/// <summary>
		/// cancella il record corrispondente nel database
		/// </summary>
		public int Delete()
		{
			// Passes back the ExecuteNonQuery result and leaves the object's fields and IsNew
			// untouched.
			return TnetSql.ExecuteNonQuery(this.GetDeleteCommand());
		}
		#endregion
		//------------------------------------------------
		#region Save - Update OR Insert
		/// <summary>
		/// Se nuovo fa l'inserimento, se già esistente allora aggiorna il record
		/// </summary>
		public void Save() 
		{
			// Save does not set IsNew to false after Insert, so calling it twice on a new object
			// sends two INSERTs with the same key values.
			if (IsNew)
			{Insert();}
			else
			{Update();}
		}

		/// <summary>
		/// Makes the same choice as Save but returns the unexecuted command with no connection, so
		/// the caller decides where to run it. Validation still happens inside whichever
		/// Get…Command is chosen.
		/// </summary>
		public SqlCommand GetSaveCommand()
		{
			if (IsNew)
			{return GetInsertCommand();}
			else
			{return GetUpdateCommand();}
		}

		#endregion
		//------------------------------------------------
		#region Funzioni di servizio
		/// <summary>
		/// Effettuo un controllo di conformità dei campi
		/// assegnati alle proprietà con quelli riportati 
		/// nella tabella
		/// </summary>
		private void Verifica()
		{
			// Each check skips null and empty strings and throws a plain Exception naming the
			// field once Length exceeds the limit; the first failing field stops the run. For
			// example, td_serie = "ABCD" has length 4 > 3 and throws before later fields are
			// tested. Only string fields are checked, and the limits repeat those in GetLength.
			if (! String.IsNullOrEmpty(_DaArchiviazioneAutomatica))
			{ if (_DaArchiviazioneAutomatica.Length > 1 )
				throw new Exception ("Campo DaArchiviazioneAutomatica: la lunghezza eccede i 1 caratteri consentiti"); }
			if (! String.IsNullOrEmpty(_codditt))
			{ if (_codditt.Length > 20 )
				throw new Exception ("Campo codditt: la lunghezza eccede i 20 caratteri consentiti"); }
			if (! String.IsNullOrEmpty(_td_tipork))
			{ if (_td_tipork.Length > 1 )
				throw new Exception ("Campo td_tipork: la lunghezza eccede i 1 caratteri consentiti"); }
			if (! String.IsNullOrEmpty(_td_serie))
			{ if (_td_serie.Length > 3 )
				throw new Exception ("Campo td_serie: la lunghezza eccede i 3 caratteri consentiti"); }
			if (! String.IsNullOrEmpty(_tm_tipork))
			{ if (_tm_tipork.Length > 1 )
				throw new Exception ("Campo tm_tipork: la lunghezza eccede i 1 caratteri consentiti"); }
			if (! String.IsNullOrEmpty(_tm_serie))
			{ if (_tm_serie.Length > 3 )
				throw new Exception ("Campo tm_serie: la lunghezza eccede i 3 caratteri consentiti"); }
			if (! String.IsNullOrEmpty(_ar_codart))
			{ if (_ar_codart.Length > 50 )
				throw new Exception ("Campo ar_codart: la lunghezza eccede i 50 caratteri consentiti"); }
			if (! String.IsNullOrEmpty(_DaAssociazioneDifferita))
			{ if (_DaAssociazioneDifferita.Length > 1 )
				throw new Exception ("Campo DaAssociazioneDifferita: la lunghezza eccede i 1 caratteri consentiti"); }
			if (! String.IsNullOrEmpty(_to_rdotipork))
			{ if (_to_rdotipork.Length > 1 )
				throw new Exception ("Campo to_rdotipork: la lunghezza eccede i 1 caratteri consentiti"); }
			if (! String.IsNullOrEmpty(_to_rdoserie))
			{ if (_to_rdoserie.Length > 3 )
				throw new Exception ("Campo to_rdoserie: la lunghezza eccede i 3 caratteri consentiti"); }
			if (! String.IsNullOrEmpty(_AziendaBusiness))
			{ if (_AziendaBusiness.Length > 100 )
				throw new Exception ("Campo AziendaBusiness: la lunghezza eccede i 100 caratteri consentiti"); }
			if (! String.IsNullOrEmpty(_DaArchiviazioneConBarcode))
			{ if (_DaArchiviazioneConBarcode.Length > 1 )
				throw new Exception ("Campo DaArchiviazioneConBarcode: la lunghezza eccede i 1 caratteri consentiti"); }
			if (! String.IsNullOrEmpty(_PRINCIPALE))
			{ if (_PRINCIPALE.Length > 1 )
				throw new Exception ("Campo PRINCIPALE: la lunghezza eccede i 1 caratteri consentiti"); }
			if (! String.IsNullOrEmpty(_MO_TIPORK))
			{ if (_MO_TIPORK.Length > 1 )
				throw new Exception ("Campo MO_TIPORK: la lunghezza eccede i 1 caratteri consentiti"); }
			if (! String.IsNullOrEmpty(_MO_SERIE))
			{ if (_MO_SERIE.Length > 3 )
				throw new Exception ("Campo MO_SERIE: la lunghezza eccede i 3 caratteri consentiti"); }
			if (! String.IsNullOrEmpty(_MM_TIPORK))
			{ if (_MM_TIPORK.Length > 1 )
				throw new Exception ("Campo MM_TIPORK: la lunghezza eccede i 1 caratteri consentiti"); }
			if (! String.IsNullOrEmpty(_MM_SERIE))
			{ if (_MM_SERIE.Length > 3 )
				throw new Exception ("Campo MM_SERIE: la lunghezza eccede i 3 caratteri consentiti"); }
			if (! String.IsNullOrEmpty(_alo_codart))
			{ if (_alo_codart.Length > 50 )
				throw new Exception ("Campo alo_codart: la lunghezza eccede i 50 caratteri consentiti"); }
			if (! String.IsNullOrEmpty(_alo_codalf))
			{ if (_alo_codalf.Length > 18 )
				throw new Exception ("Campo alo_codalf: la lunghezza eccede i 18 caratteri consentiti"); }
			if (! String.IsNullOrEmpty(_rl_matric))
			{ if (_rl_matric.Length > 30 )
				throw new Exception ("Campo rl_matric: la lunghezza eccede i 30 caratteri consentiti"); }
			// Largest limit in the table; a message id of 501 characters fails here.
			if (! String.IsNullOrEmpty(_em_idmsgest))
			{ if (_em_idmsgest.Length > 500 )
				throw new Exception ("Campo em_idmsgest: la lunghezza eccede i 500 caratteri consentiti"); }
		}

		/// <summary>
		/// Restituisce la lunghezza del campo rappresentato dalla costante passata come parametro
		/// </summary>
		public static int GetLength(string campo)
		{
			// Compares the exact, case-sensitive name. GetLength("codditt") returns 20, while
			// GetLength("CODDITT") and GetLength("Id") both fall through to -1.
			if (campo == "DaArchiviazioneAutomatica")
			{ return 1;}
			if (campo == "codditt")
			{ return 20;}
			if (campo == "td_tipork")
			{ return 1;}
			if (campo == "td_serie")
			{ return 3;}
			if (campo == "tm_tipork")
			{ return 1;}
			if (campo == "tm_serie")
			{ return 3;}
			if (campo == "ar_codart")
			{ return 50;}
			if (campo == "DaAssociazioneDifferita")
			{ return 1;}
			if (campo == "to_rdotipork")
			{ return 1;}
			if (campo == "to_rdoserie")
			{ return 3;}
			if (campo == "AziendaBusiness")
			{ return 100;}
			if (campo == "DaArchiviazioneConBarcode")
			{ return 1;}
			if (campo == "PRINCIPALE")
			{ return 1;}
			if (campo == "MO_TIPORK")
			{ return 1;}
			if (campo == "MO_SERIE")
			{ return 3;}
			if (campo == "MM_TIPORK")
			{ return 1;}
			if (campo == "MM_SERIE")
			{ return 3;}
			if (campo == "alo_codart")
			{ return 50;}
			if (campo == "alo_codalf")
			{ return 18;}
			if (campo == "rl_matric")
			{ return 30;}
			if (campo == "em_idmsgest")
			{ return 500;}
			// -1 covers both unknown names and non-string columns, which carry no length limit
			// here.
			return -1;
		}

		/// <summary>
		///  Verifica se un campo è presente sulla tabella
		/// </summary>
		public static bool ControllaEsistenzaCampo(string campo)
		{
			// The name is wrapped in brackets with each "]" doubled, so "a]b" becomes [a]]b] and
			// is read as one identifier. WHERE 1=0 returns no rows, so GetByReaderRow never runs
			// and only the column's existence is tested.
			try
			{
				GetByDataReader(new SqlCommand("SELECT [" + campo.Replace("]", "]]") + "] FROM BUS_SalvataggioDoc WHERE 1=0 "));
				return true;
			}
			catch
			{
				// Every exception lands here, not only an unknown-column error, so a failed
				// connection also yields false.
				return false;
			}
		}

		/// <summary>
		///  Indica se il documento può essere cancellato: falso se risulta principale in più di un'associazione multifile
		/// </summary>
		public static bool IsdocCancellabile(Object par_CodiceCategoria,Object par_IdDocumento)
		{
			// Both values are passed as strings through AddWithValue, so they travel as NVarChar
			// and SQL Server converts them for the comparison. A null argument makes ToString
			// throw, and the catch turns that into false.
			try
			{
				SqlCommand cmd = new SqlCommand(
					"select distinct * from BUS_SalvataggioDoc   WHERE Principale  = 'S' and   (IdAssociazioneMultifile IS NOT NULL)  AND ChiaveRecordCategoria  = @IdDocumento" +
					" AND CodiceCategoria  = @CodiceCategoria");
				cmd.Parameters.AddWithValue("@IdDocumento", par_IdDocumento.ToString());
				cmd.Parameters.AddWithValue("@CodiceCategoria", par_CodiceCategoria.ToString());
				BUS_SalvataggioDoc_Collection colli = GetByDataReader(cmd);

				// One matching row is tolerated; two or more give false. For example, two 'S' rows
				// for the same document in different associations give Count 2 and false, while
				// one such row or none gives true.
				if (colli.Count > 1)
				{
					return false;
				}
				else
				{
					return true;
				}
			}
			catch
			{
				// Query errors also answer false, exactly like the blocking case, so the two
				// cannot be told apart by the caller.
				return false;
			}
		}

		/// <summary>
		/// COUNT per la funzione 
		/// </summary>
		public static int CountByEm_idmsgest(Object par_em_idmsgest)
		{
			// Loads every matching row through the query object and counts them in memory; no SQL
			// COUNT is issued here.
			BUS_SalvataggioDoc_Query qry = new BUS_SalvataggioDoc_Query();
			qry.AddWhereUguale("em_idmsgest",par_em_idmsgest);

			return qry.GetCollection().Count;
		}

		/// <summary>
		/// Mantiene nella clausola di ordinamento solo caratteri ammessi per nomi di colonna e direzione
		/// </summary>
		private static string PulisciColsOrder(string ColsOrder)
		{
			// null is returned as is. String concatenation then treats it as empty, leaving
			// nothing after ORDER BY in the SQL text.
			if (ColsOrder == null)
			{ return ColsOrder; }
			StringBuilder sb = new StringBuilder();
			foreach (char ch in ColsOrder)
			{
				// Keeps Unicode letters and digits, underscore, space, comma, dot and square
				// brackets, and drops everything else silently. For example, "td_anno DESC, Id;--"
				// becomes "td_anno DESC, Id", and an input made only of dropped characters becomes
				// "".
				if (Char.IsLetterOrDigit(ch) || ch == '_' || ch == ' ' || ch == ',' || ch == '.' || ch == '[' || ch == ']')
				{ sb.Append(ch); }
			}
			return sb.ToString();
		}
		#endregion

		#region Nomi colonne

		/// <summary>
		/// Each constant equals its column name, so it can be passed to GetLength,
		/// ControllaEsistenzaCampo or AddWhereUguale in place of a literal.
		/// </summary>
		public struct Columns
		{
			public const string Id = "Id";
			public const string CodiceCategoria = "CodiceCategoria";
			public const string ChiaveRecordCategoria = "ChiaveRecordCategoria";
			public const string DaArchiviazioneAutomatica = "DaArchiviazioneAutomatica";
			public const string codditt = "codditt";
			public const string td_tipork = "td_tipork";
			public const string td_anno = "td_anno";
			public const string td_serie = "td_serie";
			public const string td_numord = "td_numord";
			public const string tm_tipork = "tm_tipork";
			public const string tm_anno = "tm_anno";
			public const string tm_serie = "tm_serie";
			public const string tm_numdoc = "tm_numdoc";
			public const string ar_codart = "ar_codart";
			public const string an_conto = "an_conto";
			public const string pn_datreg = "pn_datreg";
			public const string pn_numreg = "pn_numreg";
			public const string DaAssociazioneDifferita = "DaAssociazioneDifferita";
			public const string td_numrda = "td_numrda";
			public const string to_rdotipork = "to_rdotipork";
			public const string to_rdoanno = "to_rdoanno";
			public const string to_rdoserie = "to_rdoserie";
			public const string to_rdonum = "to_rdonum";
			public const string co_comme = "co_comme";
			public const string tb_codcage = "tb_codcage";
			public const string AziendaBusiness = "AziendaBusiness";
			public const string DaArchiviazioneConBarcode = "DaArchiviazioneConBarcode";
			public const string td_vers = "td_vers";
			public const string le_codlead = "le_codlead";
			public const string op_codoppo = "op_codoppo";
			public const string PRINCIPALE = "PRINCIPALE";
			public const string MO_TIPORK = "MO_TIPORK";
			public const string MO_ANNO = "MO_ANNO";
			public const string MO_SERIE = "MO_SERIE";
			public const string MO_NUMORD = "MO_NUMORD";
			public const string MO_RIGA = "MO_RIGA";
			public const string MM_TIPORK = "MM_TIPORK";
			public const string MM_ANNO = "MM_ANNO";
			public const string MM_SERIE = "MM_SERIE";
			public const string MM_NUMDOC = "MM_NUMDOC";
			public const string MM_RIGA = "MM_RIGA";
			public const string MO_VERS = "MO_VERS";
			public const string alo_lotto = "alo_lotto";
			public const string alo_codart = "alo_codart";
			public const string alo_codalf = "alo_codalf";
			public const string IdAssociazioneMultifile = "IdAssociazioneMultifile";
			public const string tb_codcena = "tb_codcena";
			public const string ae_codcesp = "ae_codcesp";
			public const string rl_matric = "rl_matric";
			public const string op_codchia = "op_codchia";
			public const string ap_codattp = "ap_codattp";
			public const string tb_codprob = "tb_codprob";
			public const string nnc_numcontr = "nnc_numcontr";
			public const string CodAnagra = "CodAnagra";
			public const string tb_codvett = "tb_codvett";
			public const string em_idmsgest = "em_idmsgest";
		}

		/// <summary>
		/// Holds property names with no table column of their own; pn_datreg_Str is stored through
		/// the pn_datreg column.
		/// </summary>
		public struct ColumnsFix
		{
			public const string pn_datreg_Str = "pn_datreg_Str";
		}

		#endregion
	}
}
