using System;
using System.Data;
using System.Data.Sql;
using System.Linq;
using System.Collections.Generic;
using System.Data.SqlClient;
using Microsoft.VisualBasic;
using Utility;
namespace DB
{

	/// <summary>
	///Classe che gestisce la tabella <see langword="BUS_FascicoliAutomatici "/>  .<br/>
	/// </summary>
	public class BUS_FascicoliAutomatici : EntityGeneric
	{

		#region "Variabili"

		
		/// <summary>
		/// Variabile di stato della classe
		/// </summary>
		private System.Nullable<Int32> _CodFascicolo;
		private string _codditt;
		private string _tm_tipork;
		private System.Nullable<Int16> _tm_anno;
		private string _tm_serie;
		private System.Nullable<Int32> _tm_numdoc;
		private string _AziendaBusiness;
		private string _ar_codart;
		private string _mo_tipork;
		private System.Nullable<Int16> _mo_anno;
		private string _mo_serie;
		private System.Nullable<Int32> _mo_numord;
		private System.Nullable<Int32> _mo_riga;
		private string _mm_tipork;
		private System.Nullable<Int16> _mm_anno;
		private string _mm_serie;
		private System.Nullable<Int32> _mm_numdoc;
		private System.Nullable<Int32> _mm_riga;
		private System.Nullable<Int32> _mo_vers;
		private string _td_tipork;
		private System.Nullable<Int16> _td_anno;
		private string _td_serie;
		private System.Nullable<Int32> _td_numord;
		private System.Nullable<Int32> _an_conto;
		private System.Nullable<DateTime> _pn_datreg;
		private System.Nullable<Int32> _pn_numreg;
		private System.Nullable<Int32> _td_numrda;
		private string _to_rdotipork;
		private System.Nullable<Int16> _to_rdoanno;
		private string _to_rdoserie;
		private System.Nullable<Int32> _to_rdonum;
		private System.Nullable<Int32> _co_comme;
		private System.Nullable<Int16> _tb_codcage;
		private System.Nullable<Int32> _td_numrda1;
		private string _to_rdotipork1;
		private System.Nullable<Int16> _to_rdoanno1;
		private string _to_rdoserie1;
		private System.Nullable<Int32> _to_rdonum1;
		private System.Nullable<Int32> _co_comme1;
		private System.Nullable<Int16> _tb_codcage1;
		private System.Nullable<Int32> _le_codlead;
		private System.Nullable<Int32> _op_codoppo;

		/// <summary>
		/// Variabile di stato della classe
		/// </summary>
		private bool _IsNew;

		#endregion


		#region "Proprieta"



		/// <summary>
		/// Proprietà che gestisce il campo <see cref="CodFascicolo"/> della tabella BUS_FascicoliAutomatici 
		/// </summary>
		public System.Nullable<Int32> CodFascicolo
		{
			get
			{
				return _CodFascicolo;
			}
			set
			{
				_CodFascicolo = value;
			}
		}


		/// <summary>
		/// Proprietà che gestisce il campo <see cref="codditt"/> della tabella BUS_FascicoliAutomatici 
		/// </summary>
		public string codditt
		{
			get
			{
				return _codditt;
			}
			set
			{
				_codditt = value;
				
			}
		}


		/// <summary>
		/// Proprietà che gestisce il campo <see cref="tm_tipork"/> della tabella BUS_FascicoliAutomatici 
		/// </summary>
		public string tm_tipork
		{
			get
			{
				return _tm_tipork;
			}
			set
			{
				_tm_tipork = value;
				
			}
		}


		/// <summary>
		/// Proprietà che gestisce il campo <see cref="tm_anno"/> della tabella BUS_FascicoliAutomatici 
		/// </summary>
		public System.Nullable<Int16> tm_anno
		{
			get
			{
				return _tm_anno;
			}
			set
			{
				_tm_anno = value;
			}
		}


		/// <summary>
		/// Proprietà che gestisce il campo <see cref="tm_serie"/> della tabella BUS_FascicoliAutomatici 
		/// </summary>
		public string tm_serie
		{
			get
			{
				return _tm_serie;
			}
			set
			{
				_tm_serie = value;
				
			}
		}


		/// <summary>
		/// Proprietà che gestisce il campo <see cref="tm_numdoc"/> della tabella BUS_FascicoliAutomatici 
		/// </summary>
		public System.Nullable<Int32> tm_numdoc
		{
			get
			{
				return _tm_numdoc;
			}
			set
			{
				_tm_numdoc = value;
			}
		}


		/// <summary>
		/// Proprietà che gestisce il campo <see cref="AziendaBusiness"/> della tabella BUS_FascicoliAutomatici 
		/// </summary>
		public string AziendaBusiness
		{
			get
			{
				return _AziendaBusiness;
			}
			set
			{
				_AziendaBusiness = value;
				
			}
		}


		/// <summary>
		/// Proprietà che gestisce il campo <see cref="ar_codart"/> della tabella BUS_FascicoliAutomatici 
		/// </summary>
		public string ar_codart
		{
			get
			{
				return _ar_codart;
			}
			set
			{
				_ar_codart = value;
				
			}
		}


		/// <summary>
		/// Proprietà che gestisce il campo <see cref="mo_tipork"/> della tabella BUS_FascicoliAutomatici 
		/// </summary>
		public string mo_tipork
		{
			get
			{
				return _mo_tipork;
			}
			set
			{
				_mo_tipork = value;
				
			}
		}


		/// <summary>
		/// Proprietà che gestisce il campo <see cref="mo_anno"/> della tabella BUS_FascicoliAutomatici 
		/// </summary>
		public System.Nullable<Int16> mo_anno
		{
			get
			{
				return _mo_anno;
			}
			set
			{
				_mo_anno = value;
			}
		}


		/// <summary>
		/// Proprietà che gestisce il campo <see cref="mo_serie"/> della tabella BUS_FascicoliAutomatici 
		/// </summary>
		public string mo_serie
		{
			get
			{
				return _mo_serie;
			}
			set
			{
				_mo_serie = value;
				
			}
		}


		/// <summary>
		/// Proprietà che gestisce il campo <see cref="mo_numord"/> della tabella BUS_FascicoliAutomatici 
		/// </summary>
		public System.Nullable<Int32> mo_numord
		{
			get
			{
				return _mo_numord;
			}
			set
			{
				_mo_numord = value;
			}
		}


		/// <summary>
		/// Proprietà che gestisce il campo <see cref="mo_riga"/> della tabella BUS_FascicoliAutomatici 
		/// </summary>
		public System.Nullable<Int32> mo_riga
		{
			get
			{
				return _mo_riga;
			}
			set
			{
				_mo_riga = value;
			}
		}


		/// <summary>
		/// Proprietà che gestisce il campo <see cref="mm_tipork"/> della tabella BUS_FascicoliAutomatici 
		/// </summary>
		public string mm_tipork
		{
			get
			{
				return _mm_tipork;
			}
			set
			{
				_mm_tipork = value;
				
			}
		}


		/// <summary>
		/// Proprietà che gestisce il campo <see cref="mm_anno"/> della tabella BUS_FascicoliAutomatici 
		/// </summary>
		public System.Nullable<Int16> mm_anno
		{
			get
			{
				return _mm_anno;
			}
			set
			{
				_mm_anno = value;
			}
		}


		/// <summary>
		/// Proprietà che gestisce il campo <see cref="mm_serie"/> della tabella BUS_FascicoliAutomatici 
		/// </summary>
		public string mm_serie
		{
			get
			{
				return _mm_serie;
			}
			set
			{
				_mm_serie = value;
				
			}
		}


		/// <summary>
		/// Proprietà che gestisce il campo <see cref="mm_numdoc"/> della tabella BUS_FascicoliAutomatici 
		/// </summary>
		public System.Nullable<Int32> mm_numdoc
		{
			get
			{
				return _mm_numdoc;
			}
			set
			{
				_mm_numdoc = value;
			}
		}


		/// <summary>
		/// Proprietà che gestisce il campo <see cref="mm_riga"/> della tabella BUS_FascicoliAutomatici 
		/// </summary>
		public System.Nullable<Int32> mm_riga
		{
			get
			{
				return _mm_riga;
			}
			set
			{
				_mm_riga = value;
			}
		}


		/// <summary>
		/// Proprietà che gestisce il campo <see cref="mo_vers"/> della tabella BUS_FascicoliAutomatici 
		/// </summary>
		public System.Nullable<Int32> mo_vers
		{
			get
			{
				return _mo_vers;
			}
			set
			{
				_mo_vers = value;
			}
		}


		/// <summary>
		/// Proprietà che gestisce il campo <see cref="td_tipork"/> della tabella BUS_FascicoliAutomatici 
		/// </summary>
		public string td_tipork
		{
			get
			{
				return _td_tipork;
			}
			set
			{
				_td_tipork = value;
				
			}
		}


		/// <summary>
		/// Proprietà che gestisce il campo <see cref="td_anno"/> della tabella BUS_FascicoliAutomatici 
		/// </summary>
		public System.Nullable<Int16> td_anno
		{
			get
			{
				return _td_anno;
			}
			set
			{
				_td_anno = value;
			}
		}


		/// <summary>
		/// Proprietà che gestisce il campo <see cref="td_serie"/> della tabella BUS_FascicoliAutomatici 
		/// </summary>
		public string td_serie
		{
			get
			{
				return _td_serie;
			}
			set
			{
				_td_serie = value;
				
			}
		}


		/// <summary>
		/// Proprietà che gestisce il campo <see cref="td_numord"/> della tabella BUS_FascicoliAutomatici 
		/// </summary>
		public System.Nullable<Int32> td_numord
		{
			get
			{
				return _td_numord;
			}
			set
			{
				_td_numord = value;
			}
		}


		/// <summary>
		/// Proprietà che gestisce il campo <see cref="an_conto"/> della tabella BUS_FascicoliAutomatici 
		/// </summary>
		public System.Nullable<Int32> an_conto
		{
			get
			{
				return _an_conto;
			}
			set
			{
				_an_conto = value;
			}
		}


		/// <summary>
		/// Proprietà che gestisce il campo <see cref="pn_datreg"/> della tabella BUS_FascicoliAutomatici 
		/// </summary>
		public System.Nullable<DateTime> pn_datreg
		{
			get
			{
				return _pn_datreg;
			}
			set
			{
				_pn_datreg = value;
			}
		}


		/// <summary>
		/// Proprietà di tipo string che gestisce il campo <see cref="pn_datreg"/> della tabella BUS_FascicoliAutomatici 
		/// </summary>
		public string pn_datreg_Str
		{
			get
			{
				return TnetConvert.ToDataString(_pn_datreg);
			}
			set
			{
				_pn_datreg = TnetConvert.ToDatetimeOrNull(value);
			}
		}


		/// <summary>
		/// Proprietà che gestisce il campo <see cref="pn_numreg"/> della tabella BUS_FascicoliAutomatici 
		/// </summary>
		public System.Nullable<Int32> pn_numreg
		{
			get
			{
				return _pn_numreg;
			}
			set
			{
				_pn_numreg = value;
			}
		}


		/// <summary>
		/// Proprietà che gestisce il campo <see cref="td_numrda"/> della tabella BUS_FascicoliAutomatici 
		/// </summary>
		public System.Nullable<Int32> td_numrda
		{
			get
			{
				return _td_numrda;
			}
			set
			{
				_td_numrda = value;
			}
		}


		/// <summary>
		/// Proprietà che gestisce il campo <see cref="to_rdotipork"/> della tabella BUS_FascicoliAutomatici 
		/// </summary>
		public string to_rdotipork
		{
			get
			{
				return _to_rdotipork;
			}
			set
			{
				_to_rdotipork = value;
				
			}
		}


		/// <summary>
		/// Proprietà che gestisce il campo <see cref="to_rdoanno"/> della tabella BUS_FascicoliAutomatici 
		/// </summary>
		public System.Nullable<Int16> to_rdoanno
		{
			get
			{
				return _to_rdoanno;
			}
			set
			{
				_to_rdoanno = value;
			}
		}


		/// <summary>
		/// Proprietà che gestisce il campo <see cref="to_rdoserie"/> della tabella BUS_FascicoliAutomatici 
		/// </summary>
		public string to_rdoserie
		{
			get
			{
				return _to_rdoserie;
			}
			set
			{
				_to_rdoserie = value;
				
			}
		}


		/// <summary>
		/// Proprietà che gestisce il campo <see cref="to_rdonum"/> della tabella BUS_FascicoliAutomatici 
		/// </summary>
		public System.Nullable<Int32> to_rdonum
		{
			get
			{
				return _to_rdonum;
			}
			set
			{
				_to_rdonum = value;
			}
		}


		/// <summary>
		/// Proprietà che gestisce il campo <see cref="co_comme"/> della tabella BUS_FascicoliAutomatici 
		/// </summary>
		public System.Nullable<Int32> co_comme
		{
			get
			{
				return _co_comme;
			}
			set
			{
				_co_comme = value;
			}
		}


		/// <summary>
		/// Proprietà che gestisce il campo <see cref="tb_codcage"/> della tabella BUS_FascicoliAutomatici 
		/// </summary>
		public System.Nullable<Int16> tb_codcage
		{
			get
			{
				return _tb_codcage;
			}
			set
			{
				_tb_codcage = value;
			}
		}


		/// <summary>
		/// Proprietà che gestisce il campo <see cref="td_numrda1"/> della tabella BUS_FascicoliAutomatici 
		/// </summary>
		public System.Nullable<Int32> td_numrda1
		{
			get
			{
				return _td_numrda1;
			}
			set
			{
				_td_numrda1 = value;
			}
		}


		/// <summary>
		/// Proprietà che gestisce il campo <see cref="to_rdotipork1"/> della tabella BUS_FascicoliAutomatici 
		/// </summary>
		public string to_rdotipork1
		{
			get
			{
				return _to_rdotipork1;
			}
			set
			{
				_to_rdotipork1 = value;
				
			}
		}


		/// <summary>
		/// Proprietà che gestisce il campo <see cref="to_rdoanno1"/> della tabella BUS_FascicoliAutomatici 
		/// </summary>
		public System.Nullable<Int16> to_rdoanno1
		{
			get
			{
				return _to_rdoanno1;
			}
			set
			{
				_to_rdoanno1 = value;
			}
		}


		/// <summary>
		/// Proprietà che gestisce il campo <see cref="to_rdoserie1"/> della tabella BUS_FascicoliAutomatici 
		/// </summary>
		public string to_rdoserie1
		{
			get
			{
				return _to_rdoserie1;
			}
			set
			{
				_to_rdoserie1 = value;
				
			}
		}


		/// <summary>
		/// Proprietà che gestisce il campo <see cref="to_rdonum1"/> della tabella BUS_FascicoliAutomatici 
		/// </summary>
		public System.Nullable<Int32> to_rdonum1
		{
			get
			{
				return _to_rdonum1;
			}
			set
			{
				_to_rdonum1 = value;
			}
		}


		/// <summary>
		/// Proprietà che gestisce il campo <see cref="co_comme1"/> della tabella BUS_FascicoliAutomatici 
		/// </summary>
		public System.Nullable<Int32> co_comme1
		{
			get
			{
				return _co_comme1;
			}
			set
			{
				_co_comme1 = value;
			}
		}


		/// <summary>
		/// Proprietà che gestisce il campo <see cref="tb_codcage1"/> della tabella BUS_FascicoliAutomatici 
		/// </summary>
		public System.Nullable<Int16> tb_codcage1
		{
			get
			{
				return _tb_codcage1;
			}
			set
			{
				_tb_codcage1 = value;
			}
		}


		/// <summary>
		/// Proprietà che gestisce il campo <see cref="le_codlead"/> della tabella BUS_FascicoliAutomatici 
		/// </summary>
		public System.Nullable<Int32> le_codlead
		{
			get
			{
				return _le_codlead;
			}
			set
			{
				_le_codlead = value;
			}
		}


		/// <summary>
		/// Proprietà che gestisce il campo <see cref="op_codoppo"/> della tabella BUS_FascicoliAutomatici 
		/// </summary>
		public System.Nullable<Int32> op_codoppo
		{
			get
			{
				return _op_codoppo;
			}
			set
			{
				_op_codoppo = value;
			}
		}


		/// <summary>
		/// Restituisce il valore del campo <see cref="CodFascicolo"/> utilizzando la gestione dei valori null
		/// </summary>
		public int NN_CodFascicolo
		{
			get
			{
				try
				{
					return Convert.ToInt32(_CodFascicolo);
				}
				catch
				{
					// ritorno il primo valore valido per il campo
					return 0;
				}
			}
		}
		/// <summary>
		/// Restituisce il valore del campo <see cref="tm_anno"/> utilizzando la gestione dei valori null
		/// </summary>
		public Int16 NN_tm_anno
		{
			get
			{
				try
				{
					return Convert.ToInt16(_tm_anno);
				}
				catch
				{
					// ritorno il primo valore valido per il campo
					return 0;
				}
			}
		}
		/// <summary>
		/// Restituisce il valore del campo <see cref="tm_numdoc"/> utilizzando la gestione dei valori null
		/// </summary>
		public int NN_tm_numdoc
		{
			get
			{
				try
				{
					return Convert.ToInt32(_tm_numdoc);
				}
				catch
				{
					// ritorno il primo valore valido per il campo
					return 0;
				}
			}
		}
		/// <summary>
		/// Restituisce il valore del campo <see cref="mo_anno"/> utilizzando la gestione dei valori null
		/// </summary>
		public Int16 NN_mo_anno
		{
			get
			{
				try
				{
					return Convert.ToInt16(_mo_anno);
				}
				catch
				{
					// ritorno il primo valore valido per il campo
					return 0;
				}
			}
		}
		/// <summary>
		/// Restituisce il valore del campo <see cref="mo_numord"/> utilizzando la gestione dei valori null
		/// </summary>
		public int NN_mo_numord
		{
			get
			{
				try
				{
					return Convert.ToInt32(_mo_numord);
				}
				catch
				{
					// ritorno il primo valore valido per il campo
					return 0;
				}
			}
		}
		/// <summary>
		/// Restituisce il valore del campo <see cref="mo_riga"/> utilizzando la gestione dei valori null
		/// </summary>
		public int NN_mo_riga
		{
			get
			{
				try
				{
					return Convert.ToInt32(_mo_riga);
				}
				catch
				{
					// ritorno il primo valore valido per il campo
					return 0;
				}
			}
		}
		/// <summary>
		/// Restituisce il valore del campo <see cref="mm_anno"/> utilizzando la gestione dei valori null
		/// </summary>
		public Int16 NN_mm_anno
		{
			get
			{
				try
				{
					return Convert.ToInt16(_mm_anno);
				}
				catch
				{
					// ritorno il primo valore valido per il campo
					return 0;
				}
			}
		}
		/// <summary>
		/// Restituisce il valore del campo <see cref="mm_numdoc"/> utilizzando la gestione dei valori null
		/// </summary>
		public int NN_mm_numdoc
		{
			get
			{
				try
				{
					return Convert.ToInt32(_mm_numdoc);
				}
				catch
				{
					// ritorno il primo valore valido per il campo
					return 0;
				}
			}
		}
		/// <summary>
		/// Restituisce il valore del campo <see cref="mm_riga"/> utilizzando la gestione dei valori null
		/// </summary>
		public int NN_mm_riga
		{
			get
			{
				try
				{
					return Convert.ToInt32(_mm_riga);
				}
				catch
				{
					// ritorno il primo valore valido per il campo
					return 0;
				}
			}
		}
		/// <summary>
		/// Restituisce il valore del campo <see cref="mo_vers"/> utilizzando la gestione dei valori null
		/// </summary>
		public int NN_mo_vers
		{
			get
			{
				try
				{
					return Convert.ToInt32(_mo_vers);
				}
				catch
				{
					// ritorno il primo valore valido per il campo
					return 0;
				}
			}
		}
		/// <summary>
		/// Restituisce il valore del campo <see cref="td_anno"/> utilizzando la gestione dei valori null
		/// </summary>
		public Int16 NN_td_anno
		{
			get
			{
				try
				{
					return Convert.ToInt16(_td_anno);
				}
				catch
				{
					// ritorno il primo valore valido per il campo
					return 0;
				}
			}
		}
		/// <summary>
		/// Restituisce il valore del campo <see cref="td_numord"/> utilizzando la gestione dei valori null
		/// </summary>
		public int NN_td_numord
		{
			get
			{
				try
				{
					return Convert.ToInt32(_td_numord);
				}
				catch
				{
					// ritorno il primo valore valido per il campo
					return 0;
				}
			}
		}
		/// <summary>
		/// Restituisce il valore del campo <see cref="an_conto"/> utilizzando la gestione dei valori null
		/// </summary>
		public int NN_an_conto
		{
			get
			{
				try
				{
					return Convert.ToInt32(_an_conto);
				}
				catch
				{
					// ritorno il primo valore valido per il campo
					return 0;
				}
			}
		}
		/// <summary>
		/// Restituisce il valore del campo <see cref="pn_datreg"/> utilizzando la gestione dei valori null
		/// </summary>
		public DateTime NN_pn_datreg
		{
			get
			{
				try
				{
					return Convert.ToDateTime(_pn_datreg);
				}
				catch
				{
					// ritorno il primo valore valido per il campo
					return new System.DateTime(1900,1,1);
				}
			}
		}
		/// <summary>
		/// Restituisce il valore del campo <see cref="pn_numreg"/> utilizzando la gestione dei valori null
		/// </summary>
		public int NN_pn_numreg
		{
			get
			{
				try
				{
					return Convert.ToInt32(_pn_numreg);
				}
				catch
				{
					// ritorno il primo valore valido per il campo
					return 0;
				}
			}
		}
		/// <summary>
		/// Restituisce il valore del campo <see cref="td_numrda"/> utilizzando la gestione dei valori null
		/// </summary>
		public int NN_td_numrda
		{
			get
			{
				try
				{
					return Convert.ToInt32(_td_numrda);
				}
				catch
				{
					// ritorno il primo valore valido per il campo
					return 0;
				}
			}
		}
		/// <summary>
		/// Restituisce il valore del campo <see cref="to_rdoanno"/> utilizzando la gestione dei valori null
		/// </summary>
		public Int16 NN_to_rdoanno
		{
			get
			{
				try
				{
					return Convert.ToInt16(_to_rdoanno);
				}
				catch
				{
					// ritorno il primo valore valido per il campo
					return 0;
				}
			}
		}
		/// <summary>
		/// Restituisce il valore del campo <see cref="to_rdonum"/> utilizzando la gestione dei valori null
		/// </summary>
		public int NN_to_rdonum
		{
			get
			{
				try
				{
					return Convert.ToInt32(_to_rdonum);
				}
				catch
				{
					// ritorno il primo valore valido per il campo
					return 0;
				}
			}
		}
		/// <summary>
		/// Restituisce il valore del campo <see cref="co_comme"/> utilizzando la gestione dei valori null
		/// </summary>
		public int NN_co_comme
		{
			get
			{
				try
				{
					return Convert.ToInt32(_co_comme);
				}
				catch
				{
					// ritorno il primo valore valido per il campo
					return 0;
				}
			}
		}
		/// <summary>
		/// Restituisce il valore del campo <see cref="tb_codcage"/> utilizzando la gestione dei valori null
		/// </summary>
		public Int16 NN_tb_codcage
		{
			get
			{
				try
				{
					return Convert.ToInt16(_tb_codcage);
				}
				catch
				{
					// ritorno il primo valore valido per il campo
					return 0;
				}
			}
		}
		/// <summary>
		/// Restituisce il valore del campo <see cref="td_numrda1"/> utilizzando la gestione dei valori null
		/// </summary>
		public int NN_td_numrda1
		{
			get
			{
				try
				{
					return Convert.ToInt32(_td_numrda1);
				}
				catch
				{
					// ritorno il primo valore valido per il campo
					return 0;
				}
			}
		}
		/// <summary>
		/// Restituisce il valore del campo <see cref="to_rdoanno1"/> utilizzando la gestione dei valori null
		/// </summary>
		public Int16 NN_to_rdoanno1
		{
			get
			{
				try
				{
					return Convert.ToInt16(_to_rdoanno1);
				}
				catch
				{
					// ritorno il primo valore valido per il campo
					return 0;
				}
			}
		}
		/// <summary>
		/// Restituisce il valore del campo <see cref="to_rdonum1"/> utilizzando la gestione dei valori null
		/// </summary>
		public int NN_to_rdonum1
		{
			get
			{
				try
				{
					return Convert.ToInt32(_to_rdonum1);
				}
				catch
				{
					// ritorno il primo valore valido per il campo
					return 0;
				}
			}
		}
		/// <summary>
		/// Restituisce il valore del campo <see cref="co_comme1"/> utilizzando la gestione dei valori null
		/// </summary>
		public int NN_co_comme1
		{
			get
			{
				try
				{
					return Convert.ToInt32(_co_comme1);
				}
				catch
				{
					// ritorno il primo valore valido per il campo
					return 0;
				}
			}
		}
		/// <summary>
		/// Restituisce il valore del campo <see cref="tb_codcage1"/> utilizzando la gestione dei valori null
		/// </summary>
		public Int16 NN_tb_codcage1
		{
			get
			{
				try
				{
					return Convert.ToInt16(_tb_codcage1);
				}
				catch
				{
					// ritorno il primo valore valido per il campo
					return 0;
				}
			}
		}
		/// <summary>
		/// Restituisce il valore del campo <see cref="le_codlead"/> utilizzando la gestione dei valori null
		/// </summary>
		public int NN_le_codlead
		{
			get
			{
				try
				{
					return Convert.ToInt32(_le_codlead);
				}
				catch
				{
					// ritorno il primo valore valido per il campo
					return 0;
				}
			}
		}
		/// <summary>
		/// Restituisce il valore del campo <see cref="op_codoppo"/> utilizzando la gestione dei valori null
		/// </summary>
		public int NN_op_codoppo
		{
			get
			{
				try
				{
					return Convert.ToInt32(_op_codoppo);
				}
				catch
				{
					// ritorno il primo valore valido per il campo
					return 0;
				}
			}
		}
		#endregion


		#region "Funzioni"
		#region "proprieta utente"

		/// <summary>
		/// Attributo di stato utilizzato per inficare l'aggiornamento o l'inserimento dei dati<br/>
		/// </summary> 
		public bool IsNew
		{
			get
			{
				return _IsNew;
			}
			set
			{
				_IsNew = value;
			}
		}
		#endregion

		/// <summary>
		/// Costruttore vuoto della classe
		/// </summary>
		public BUS_FascicoliAutomatici()
		{
			_IsNew = true;
			_codditt = "";
			_tm_tipork = "";
			_tm_anno = 0;
			_tm_serie = "";
			_tm_numdoc = 0;
			_AziendaBusiness = "";
		}

		/// <summary>
		/// Riempe la classe con il contenuto della riga corrente del datareader
		/// </summary>
		/// <param name="rd">SqlDataReader </param>
		/// <returns></returns>
		private static BUS_FascicoliAutomatici GetByReaderRow(SqlDataReader rd)
		{
			var obj = new BUS_FascicoliAutomatici();
			if ((Information.IsDBNull(rd["CodFascicolo"]) == false))
			{
				obj.CodFascicolo = Convert.ToInt32(rd["CodFascicolo"]);
			}

			if ((Information.IsDBNull(rd["codditt"]) == false))
			{
				obj.codditt = Convert.ToString(rd["codditt"]);
			}

			if ((Information.IsDBNull(rd["tm_tipork"]) == false))
			{
				obj.tm_tipork = Convert.ToString(rd["tm_tipork"]);
			}

			if ((Information.IsDBNull(rd["tm_anno"]) == false))
			{
				obj.tm_anno = Convert.ToInt16(rd["tm_anno"]);
			}

			if ((Information.IsDBNull(rd["tm_serie"]) == false))
			{
				obj.tm_serie = Convert.ToString(rd["tm_serie"]);
			}

			if ((Information.IsDBNull(rd["tm_numdoc"]) == false))
			{
				obj.tm_numdoc = Convert.ToInt32(rd["tm_numdoc"]);
			}

			if ((Information.IsDBNull(rd["AziendaBusiness"]) == false))
			{
				obj.AziendaBusiness = Convert.ToString(rd["AziendaBusiness"]);
			}

			if ((Information.IsDBNull(rd["ar_codart"]) == false))
			{
				obj.ar_codart = Convert.ToString(rd["ar_codart"]);
			}

			if ((Information.IsDBNull(rd["mo_tipork"]) == false))
			{
				obj.mo_tipork = Convert.ToString(rd["mo_tipork"]);
			}

			if ((Information.IsDBNull(rd["mo_anno"]) == false))
			{
				obj.mo_anno = Convert.ToInt16(rd["mo_anno"]);
			}

			if ((Information.IsDBNull(rd["mo_serie"]) == false))
			{
				obj.mo_serie = Convert.ToString(rd["mo_serie"]);
			}

			if ((Information.IsDBNull(rd["mo_numord"]) == false))
			{
				obj.mo_numord = Convert.ToInt32(rd["mo_numord"]);
			}

			if ((Information.IsDBNull(rd["mo_riga"]) == false))
			{
				obj.mo_riga = Convert.ToInt32(rd["mo_riga"]);
			}

			if ((Information.IsDBNull(rd["mm_tipork"]) == false))
			{
				obj.mm_tipork = Convert.ToString(rd["mm_tipork"]);
			}

			if ((Information.IsDBNull(rd["mm_anno"]) == false))
			{
				obj.mm_anno = Convert.ToInt16(rd["mm_anno"]);
			}

			if ((Information.IsDBNull(rd["mm_serie"]) == false))
			{
				obj.mm_serie = Convert.ToString(rd["mm_serie"]);
			}

			if ((Information.IsDBNull(rd["mm_numdoc"]) == false))
			{
				obj.mm_numdoc = Convert.ToInt32(rd["mm_numdoc"]);
			}

			if ((Information.IsDBNull(rd["mm_riga"]) == false))
			{
				obj.mm_riga = Convert.ToInt32(rd["mm_riga"]);
			}

			if ((Information.IsDBNull(rd["mo_vers"]) == false))
			{
				obj.mo_vers = Convert.ToInt32(rd["mo_vers"]);
			}

			if ((Information.IsDBNull(rd["td_tipork"]) == false))
			{
				obj.td_tipork = Convert.ToString(rd["td_tipork"]);
			}

			if ((Information.IsDBNull(rd["td_anno"]) == false))
			{
				obj.td_anno = Convert.ToInt16(rd["td_anno"]);
			}

			if ((Information.IsDBNull(rd["td_serie"]) == false))
			{
				obj.td_serie = Convert.ToString(rd["td_serie"]);
			}

			if ((Information.IsDBNull(rd["td_numord"]) == false))
			{
				obj.td_numord = Convert.ToInt32(rd["td_numord"]);
			}

			if ((Information.IsDBNull(rd["an_conto"]) == false))
			{
				obj.an_conto = Convert.ToInt32(rd["an_conto"]);
			}

			if ((Information.IsDBNull(rd["pn_datreg"]) == false))
			{
				obj.pn_datreg = Convert.ToDateTime(rd["pn_datreg"]);
			}

			if ((Information.IsDBNull(rd["pn_numreg"]) == false))
			{
				obj.pn_numreg = Convert.ToInt32(rd["pn_numreg"]);
			}

			if ((Information.IsDBNull(rd["td_numrda"]) == false))
			{
				obj.td_numrda = Convert.ToInt32(rd["td_numrda"]);
			}

			if ((Information.IsDBNull(rd["to_rdotipork"]) == false))
			{
				obj.to_rdotipork = Convert.ToString(rd["to_rdotipork"]);
			}

			if ((Information.IsDBNull(rd["to_rdoanno"]) == false))
			{
				obj.to_rdoanno = Convert.ToInt16(rd["to_rdoanno"]);
			}

			if ((Information.IsDBNull(rd["to_rdoserie"]) == false))
			{
				obj.to_rdoserie = Convert.ToString(rd["to_rdoserie"]);
			}

			if ((Information.IsDBNull(rd["to_rdonum"]) == false))
			{
				obj.to_rdonum = Convert.ToInt32(rd["to_rdonum"]);
			}

			if ((Information.IsDBNull(rd["co_comme"]) == false))
			{
				obj.co_comme = Convert.ToInt32(rd["co_comme"]);
			}

			if ((Information.IsDBNull(rd["tb_codcage"]) == false))
			{
				obj.tb_codcage = Convert.ToInt16(rd["tb_codcage"]);
			}

			if ((Information.IsDBNull(rd["td_numrda1"]) == false))
			{
				obj.td_numrda1 = Convert.ToInt32(rd["td_numrda1"]);
			}

			if ((Information.IsDBNull(rd["to_rdotipork1"]) == false))
			{
				obj.to_rdotipork1 = Convert.ToString(rd["to_rdotipork1"]);
			}

			if ((Information.IsDBNull(rd["to_rdoanno1"]) == false))
			{
				obj.to_rdoanno1 = Convert.ToInt16(rd["to_rdoanno1"]);
			}

			if ((Information.IsDBNull(rd["to_rdoserie1"]) == false))
			{
				obj.to_rdoserie1 = Convert.ToString(rd["to_rdoserie1"]);
			}

			if ((Information.IsDBNull(rd["to_rdonum1"]) == false))
			{
				obj.to_rdonum1 = Convert.ToInt32(rd["to_rdonum1"]);
			}

			if ((Information.IsDBNull(rd["co_comme1"]) == false))
			{
				obj.co_comme1 = Convert.ToInt32(rd["co_comme1"]);
			}

			if ((Information.IsDBNull(rd["tb_codcage1"]) == false))
			{
				obj.tb_codcage1 = Convert.ToInt16(rd["tb_codcage1"]);
			}

			if ((Information.IsDBNull(rd["le_codlead"]) == false))
			{
				obj.le_codlead = Convert.ToInt32(rd["le_codlead"]);
			}

			if ((Information.IsDBNull(rd["op_codoppo"]) == false))
			{
				obj.op_codoppo = Convert.ToInt32(rd["op_codoppo"]);
			}

			obj.IsNew = false;
			return obj;
		}




		/// <summary>
		/// Restituisce una collezione di tutti gli oggetti <see cref="BUS_FascicoliAutomatici"/>
		/// </summary>
		/// <returns>BUS_FascicoliAutomatici_Collection </returns>
		public static BUS_FascicoliAutomatici_Collection GetAllCollection()
		{
			System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand();
			string strSQL = "";
			strSQL += "SELECT * FROM BUS_FascicoliAutomatici ";
			cmd.CommandText = strSQL;
			return GetByDataReader(cmd);
		}

		/// <summary>
		/// Restituisce una collezione di tutti gli oggetti <see cref="BUS_FascicoliAutomatici"/>
		/// </summary>
		/// <returns>BUS_FascicoliAutomatici_Collection </returns>
		public static BUS_FascicoliAutomatici_Collection GetAllCollection_Ord(string ColsOrder)
		{
			System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand();
			string strSQL = "";
			strSQL += "SELECT * FROM BUS_FascicoliAutomatici ";
			strSQL += "ORDER BY " + VerificaOrdinamento(ColsOrder) +" ";
			cmd.CommandText = strSQL;
			return GetByDataReader(cmd);
		}


		/// <summary>
		/// Restituisce una collezione di tutti gli oggetti <see cref="BUS_FascicoliAutomatici"/>
		/// </summary>
		/// <returns>DataTable </returns>
		public static DataTable GetAllDatatable()
		{
			string strSql = "SELECT * FROM BUS_FascicoliAutomatici";
			return TnetSql.ExecuteReader(strSql);
		}

		/// <summary>
		///  Restituisce una collezione di tutti gli oggetti <see cref="BUS_FascicoliAutomatici"/>
		/// </summary>
		/// <returns>DataTable </returns>
		public static DataTable GetAllDatatable_Ord(string ColsOrder)
		{
			string strSql = "SELECT * FROM BUS_FascicoliAutomatici ORDER BY " + VerificaOrdinamento(ColsOrder) +" ";
			return TnetSql.ExecuteReader(strSql);
		}

		/// <summary>
		/// Controlla che l'ordinamento contenga solo colonne della tabella, eventualmente seguite da ASC o DESC
		/// </summary>
		private static string VerificaOrdinamento(string ColsOrder)
		{
			if (string.IsNullOrWhiteSpace(ColsOrder))
			{
				throw new System.ArgumentException("Ordinamento non valido", "ColsOrder");
			}
			var colonne = typeof(Columns).GetFields().Select(f => Convert.ToString(f.GetValue(null))).ToList();
			foreach (string elemento in ColsOrder.Split(','))
			{
				string[] parti = elemento.Split(new[] { ' ', '\t', '\r', '\n' }, StringSplitOptions.RemoveEmptyEntries);
				if (parti.Length < 1 || parti.Length > 2
					|| !colonne.Contains(parti[0].Trim('[', ']'), StringComparer.OrdinalIgnoreCase)
					|| (parti.Length == 2 && !string.Equals(parti[1], "ASC", StringComparison.OrdinalIgnoreCase) && !string.Equals(parti[1], "DESC", StringComparison.OrdinalIgnoreCase)))
				{
					throw new System.ArgumentException("Ordinamento non valido: " + elemento, "ColsOrder");
				}
			}
			return ColsOrder;
		}


		/// <summary>
		/// Restituisce un oggetto di tipo <see cref="BUS_FascicoliAutomatici"/> in base al comando sql passato come parametro
		/// </summary>
		/// <param name="cmd">SqlCommand da eseguire</param>
		/// <returns>BUS_FascicoliAutomatici_Collection </returns>
		public static BUS_FascicoliAutomatici_Collection GetByDataReader(System.Data.SqlClient.SqlCommand cmd)
		{
			var TColl = new BUS_FascicoliAutomatici_Collection();
			var cn = new System.Data.SqlClient.SqlConnection(TnetSql.ConnectionString);
			System.Data.SqlClient.SqlDataReader rd = null;
			cmd.Connection = cn;
			cn.Open();
			bool hasSetCount = true;
			try
			{
				rd = cmd.ExecuteReader();
				while (rd.Read())
				{
					// ottengo il totale per la paginazione dal campo fantasma
					if (hasSetCount)
					{
						hasSetCount = false;
						try
						{
							TColl.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
						}
						catch
						{
						}
					}
					TColl.Add(GetByReaderRow(rd));
				}
			}
			catch (System.Data.SqlClient.SqlException ex)
			{
				throw new System.Exception(ex.Message, ex);
			}
			catch (System.Exception ex)
			{
				throw new System.Exception(ex.Message, ex);
			}
			finally
			{
				if (rd != null && !rd.IsClosed)
				{
					rd.Close();
				}
				cn.Close();
				cn.Dispose();
			}
			return TColl;
		}
		/// <summary>
		/// Restituisce un oggetto di tipo <see cref="BUS_FascicoliAutomatici"/> in base alla chiave primaria
		/// </summary>
		/// <returns>BUS_FascicoliAutomatici </returns>
		public static BUS_FascicoliAutomatici GetByPk(object par_CodFascicolo)
		{
			var TQuery = new BUS_FascicoliAutomatici_Query();
            TQuery.AddWhereUguale(BUS_FascicoliAutomatici.Columns.CodFascicolo, par_CodFascicolo);
            BUS_FascicoliAutomatici_Collection TColl = TQuery.GetCollection();

			if (TColl.Count > 0)
			{
				return TColl[0];
			}
			else
			{
				return null;
			}
		}

		/// <summary>
		/// Aggiunge i parametri al comando sql
		/// </summary>
		/// <param name="cmd">SqlCommand</param>
		private void AddParameters(System.Data.SqlClient.SqlCommand cmd)
		{
			System.Data.SqlClient.SqlParameter parCodFascicolo;
			if ((_CodFascicolo == null))
			{
				parCodFascicolo = new System.Data.SqlClient.SqlParameter("@CodFascicolo", System.DBNull.Value);
			}
			else
			{
				parCodFascicolo = new System.Data.SqlClient.SqlParameter("@CodFascicolo", _CodFascicolo);
			}
			parCodFascicolo.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(parCodFascicolo);
			System.Data.SqlClient.SqlParameter parcodditt;
			if ((_codditt == null))
			{
				parcodditt = new System.Data.SqlClient.SqlParameter("@codditt", System.DBNull.Value);
			}
			else
			{
				parcodditt = new System.Data.SqlClient.SqlParameter("@codditt", _codditt);
			}
			parcodditt.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(parcodditt);
			System.Data.SqlClient.SqlParameter partm_tipork;
			if ((_tm_tipork == null))
			{
				partm_tipork = new System.Data.SqlClient.SqlParameter("@tm_tipork", System.DBNull.Value);
			}
			else
			{
				partm_tipork = new System.Data.SqlClient.SqlParameter("@tm_tipork", _tm_tipork);
			}
			partm_tipork.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(partm_tipork);
			System.Data.SqlClient.SqlParameter partm_anno;
			if ((_tm_anno == null))
			{
				partm_anno = new System.Data.SqlClient.SqlParameter("@tm_anno", System.DBNull.Value);
			}
			else
			{
				partm_anno = new System.Data.SqlClient.SqlParameter("@tm_anno", _tm_anno);
			}
			partm_anno.SqlDbType = System.Data.SqlDbType.SmallInt;
			cmd.Parameters.Add(partm_anno);
			System.Data.SqlClient.SqlParameter partm_serie;
			if ((_tm_serie == null))
			{
				partm_serie = new System.Data.SqlClient.SqlParameter("@tm_serie", System.DBNull.Value);
			}
			else
			{
				partm_serie = new System.Data.SqlClient.SqlParameter("@tm_serie", _tm_serie);
			}
			partm_serie.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(partm_serie);
			System.Data.SqlClient.SqlParameter partm_numdoc;
			if ((_tm_numdoc == null))
			{
				partm_numdoc = new System.Data.SqlClient.SqlParameter("@tm_numdoc", System.DBNull.Value);
			}
			else
			{
				partm_numdoc = new System.Data.SqlClient.SqlParameter("@tm_numdoc", _tm_numdoc);
			}
			partm_numdoc.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(partm_numdoc);
			System.Data.SqlClient.SqlParameter parAziendaBusiness;
			if ((_AziendaBusiness == null))
			{
				parAziendaBusiness = new System.Data.SqlClient.SqlParameter("@AziendaBusiness", System.DBNull.Value);
			}
			else
			{
				parAziendaBusiness = new System.Data.SqlClient.SqlParameter("@AziendaBusiness", _AziendaBusiness);
			}
			parAziendaBusiness.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(parAziendaBusiness);
			System.Data.SqlClient.SqlParameter parar_codart;
			if ((_ar_codart == null))
			{
				parar_codart = new System.Data.SqlClient.SqlParameter("@ar_codart", System.DBNull.Value);
			}
			else
			{
				parar_codart = new System.Data.SqlClient.SqlParameter("@ar_codart", _ar_codart);
			}
			parar_codart.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(parar_codart);
			System.Data.SqlClient.SqlParameter parmo_tipork;
			if ((_mo_tipork == null))
			{
				parmo_tipork = new System.Data.SqlClient.SqlParameter("@mo_tipork", System.DBNull.Value);
			}
			else
			{
				parmo_tipork = new System.Data.SqlClient.SqlParameter("@mo_tipork", _mo_tipork);
			}
			parmo_tipork.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(parmo_tipork);
			System.Data.SqlClient.SqlParameter parmo_anno;
			if ((_mo_anno == null))
			{
				parmo_anno = new System.Data.SqlClient.SqlParameter("@mo_anno", System.DBNull.Value);
			}
			else
			{
				parmo_anno = new System.Data.SqlClient.SqlParameter("@mo_anno", _mo_anno);
			}
			parmo_anno.SqlDbType = System.Data.SqlDbType.SmallInt;
			cmd.Parameters.Add(parmo_anno);
			System.Data.SqlClient.SqlParameter parmo_serie;
			if ((_mo_serie == null))
			{
				parmo_serie = new System.Data.SqlClient.SqlParameter("@mo_serie", System.DBNull.Value);
			}
			else
			{
				parmo_serie = new System.Data.SqlClient.SqlParameter("@mo_serie", _mo_serie);
			}
			parmo_serie.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(parmo_serie);
			System.Data.SqlClient.SqlParameter parmo_numord;
			if ((_mo_numord == null))
			{
				parmo_numord = new System.Data.SqlClient.SqlParameter("@mo_numord", System.DBNull.Value);
			}
			else
			{
				parmo_numord = new System.Data.SqlClient.SqlParameter("@mo_numord", _mo_numord);
			}
			parmo_numord.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(parmo_numord);
			System.Data.SqlClient.SqlParameter parmo_riga;
			if ((_mo_riga == null))
			{
				parmo_riga = new System.Data.SqlClient.SqlParameter("@mo_riga", System.DBNull.Value);
			}
			else
			{
				parmo_riga = new System.Data.SqlClient.SqlParameter("@mo_riga", _mo_riga);
			}
			parmo_riga.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(parmo_riga);
			System.Data.SqlClient.SqlParameter parmm_tipork;
			if ((_mm_tipork == null))
			{
				parmm_tipork = new System.Data.SqlClient.SqlParameter("@mm_tipork", System.DBNull.Value);
			}
			else
			{
				parmm_tipork = new System.Data.SqlClient.SqlParameter("@mm_tipork", _mm_tipork);
			}
			parmm_tipork.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(parmm_tipork);
			System.Data.SqlClient.SqlParameter parmm_anno;
			if ((_mm_anno == null))
			{
				parmm_anno = new System.Data.SqlClient.SqlParameter("@mm_anno", System.DBNull.Value);
			}
			else
			{
				parmm_anno = new System.Data.SqlClient.SqlParameter("@mm_anno", _mm_anno);
			}
			parmm_anno.SqlDbType = System.Data.SqlDbType.SmallInt;
			cmd.Parameters.Add(parmm_anno);
			System.Data.SqlClient.SqlParameter parmm_serie;
			if ((_mm_serie == null))
			{
				parmm_serie = new System.Data.SqlClient.SqlParameter("@mm_serie", System.DBNull.Value);
			}
			else
			{
				parmm_serie = new System.Data.SqlClient.SqlParameter("@mm_serie", _mm_serie);
			}
			parmm_serie.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(parmm_serie);
			System.Data.SqlClient.SqlParameter parmm_numdoc;
			if ((_mm_numdoc == null))
			{
				parmm_numdoc = new System.Data.SqlClient.SqlParameter("@mm_numdoc", System.DBNull.Value);
			}
			else
			{
				parmm_numdoc = new System.Data.SqlClient.SqlParameter("@mm_numdoc", _mm_numdoc);
			}
			parmm_numdoc.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(parmm_numdoc);
			System.Data.SqlClient.SqlParameter parmm_riga;
			if ((_mm_riga == null))
			{
				parmm_riga = new System.Data.SqlClient.SqlParameter("@mm_riga", System.DBNull.Value);
			}
			else
			{
				parmm_riga = new System.Data.SqlClient.SqlParameter("@mm_riga", _mm_riga);
			}
			parmm_riga.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(parmm_riga);
			System.Data.SqlClient.SqlParameter parmo_vers;
			if ((_mo_vers == null))
			{
				parmo_vers = new System.Data.SqlClient.SqlParameter("@mo_vers", System.DBNull.Value);
			}
			else
			{
				parmo_vers = new System.Data.SqlClient.SqlParameter("@mo_vers", _mo_vers);
			}
			parmo_vers.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(parmo_vers);
			System.Data.SqlClient.SqlParameter partd_tipork;
			if ((_td_tipork == null))
			{
				partd_tipork = new System.Data.SqlClient.SqlParameter("@td_tipork", System.DBNull.Value);
			}
			else
			{
				partd_tipork = new System.Data.SqlClient.SqlParameter("@td_tipork", _td_tipork);
			}
			partd_tipork.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(partd_tipork);
			System.Data.SqlClient.SqlParameter partd_anno;
			if ((_td_anno == null))
			{
				partd_anno = new System.Data.SqlClient.SqlParameter("@td_anno", System.DBNull.Value);
			}
			else
			{
				partd_anno = new System.Data.SqlClient.SqlParameter("@td_anno", _td_anno);
			}
			partd_anno.SqlDbType = System.Data.SqlDbType.SmallInt;
			cmd.Parameters.Add(partd_anno);
			System.Data.SqlClient.SqlParameter partd_serie;
			if ((_td_serie == null))
			{
				partd_serie = new System.Data.SqlClient.SqlParameter("@td_serie", System.DBNull.Value);
			}
			else
			{
				partd_serie = new System.Data.SqlClient.SqlParameter("@td_serie", _td_serie);
			}
			partd_serie.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(partd_serie);
			System.Data.SqlClient.SqlParameter partd_numord;
			if ((_td_numord == null))
			{
				partd_numord = new System.Data.SqlClient.SqlParameter("@td_numord", System.DBNull.Value);
			}
			else
			{
				partd_numord = new System.Data.SqlClient.SqlParameter("@td_numord", _td_numord);
			}
			partd_numord.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(partd_numord);
			System.Data.SqlClient.SqlParameter paran_conto;
			if ((_an_conto == null))
			{
				paran_conto = new System.Data.SqlClient.SqlParameter("@an_conto", System.DBNull.Value);
			}
			else
			{
				paran_conto = new System.Data.SqlClient.SqlParameter("@an_conto", _an_conto);
			}
			paran_conto.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(paran_conto);
			System.Data.SqlClient.SqlParameter parpn_datreg;
			if ((_pn_datreg == null))
			{
				parpn_datreg = new System.Data.SqlClient.SqlParameter("@pn_datreg", System.DBNull.Value);
			}
			else
			{
				parpn_datreg = new System.Data.SqlClient.SqlParameter("@pn_datreg", _pn_datreg);
			}
			parpn_datreg.SqlDbType = System.Data.SqlDbType.DateTime;
			cmd.Parameters.Add(parpn_datreg);
			System.Data.SqlClient.SqlParameter parpn_numreg;
			if ((_pn_numreg == null))
			{
				parpn_numreg = new System.Data.SqlClient.SqlParameter("@pn_numreg", System.DBNull.Value);
			}
			else
			{
				parpn_numreg = new System.Data.SqlClient.SqlParameter("@pn_numreg", _pn_numreg);
			}
			parpn_numreg.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(parpn_numreg);
			System.Data.SqlClient.SqlParameter partd_numrda;
			if ((_td_numrda == null))
			{
				partd_numrda = new System.Data.SqlClient.SqlParameter("@td_numrda", System.DBNull.Value);
			}
			else
			{
				partd_numrda = new System.Data.SqlClient.SqlParameter("@td_numrda", _td_numrda);
			}
			partd_numrda.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(partd_numrda);
			System.Data.SqlClient.SqlParameter parto_rdotipork;
			if ((_to_rdotipork == null))
			{
				parto_rdotipork = new System.Data.SqlClient.SqlParameter("@to_rdotipork", System.DBNull.Value);
			}
			else
			{
				parto_rdotipork = new System.Data.SqlClient.SqlParameter("@to_rdotipork", _to_rdotipork);
			}
			parto_rdotipork.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(parto_rdotipork);
			System.Data.SqlClient.SqlParameter parto_rdoanno;
			if ((_to_rdoanno == null))
			{
				parto_rdoanno = new System.Data.SqlClient.SqlParameter("@to_rdoanno", System.DBNull.Value);
			}
			else
			{
				parto_rdoanno = new System.Data.SqlClient.SqlParameter("@to_rdoanno", _to_rdoanno);
			}
			parto_rdoanno.SqlDbType = System.Data.SqlDbType.SmallInt;
			cmd.Parameters.Add(parto_rdoanno);
			System.Data.SqlClient.SqlParameter parto_rdoserie;
			if ((_to_rdoserie == null))
			{
				parto_rdoserie = new System.Data.SqlClient.SqlParameter("@to_rdoserie", System.DBNull.Value);
			}
			else
			{
				parto_rdoserie = new System.Data.SqlClient.SqlParameter("@to_rdoserie", _to_rdoserie);
			}
			parto_rdoserie.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(parto_rdoserie);
			System.Data.SqlClient.SqlParameter parto_rdonum;
			if ((_to_rdonum == null))
			{
				parto_rdonum = new System.Data.SqlClient.SqlParameter("@to_rdonum", System.DBNull.Value);
			}
			else
			{
				parto_rdonum = new System.Data.SqlClient.SqlParameter("@to_rdonum", _to_rdonum);
			}
			parto_rdonum.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(parto_rdonum);
			System.Data.SqlClient.SqlParameter parco_comme;
			if ((_co_comme == null))
			{
				parco_comme = new System.Data.SqlClient.SqlParameter("@co_comme", System.DBNull.Value);
			}
			else
			{
				parco_comme = new System.Data.SqlClient.SqlParameter("@co_comme", _co_comme);
			}
			parco_comme.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(parco_comme);
			System.Data.SqlClient.SqlParameter partb_codcage;
			if ((_tb_codcage == null))
			{
				partb_codcage = new System.Data.SqlClient.SqlParameter("@tb_codcage", System.DBNull.Value);
			}
			else
			{
				partb_codcage = new System.Data.SqlClient.SqlParameter("@tb_codcage", _tb_codcage);
			}
			partb_codcage.SqlDbType = System.Data.SqlDbType.SmallInt;
			cmd.Parameters.Add(partb_codcage);
			System.Data.SqlClient.SqlParameter partd_numrda1;
			if ((_td_numrda1 == null))
			{
				partd_numrda1 = new System.Data.SqlClient.SqlParameter("@td_numrda1", System.DBNull.Value);
			}
			else
			{
				partd_numrda1 = new System.Data.SqlClient.SqlParameter("@td_numrda1", _td_numrda1);
			}
			partd_numrda1.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(partd_numrda1);
			System.Data.SqlClient.SqlParameter parto_rdotipork1;
			if ((_to_rdotipork1 == null))
			{
				parto_rdotipork1 = new System.Data.SqlClient.SqlParameter("@to_rdotipork1", System.DBNull.Value);
			}
			else
			{
				parto_rdotipork1 = new System.Data.SqlClient.SqlParameter("@to_rdotipork1", _to_rdotipork1);
			}
			parto_rdotipork1.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(parto_rdotipork1);
			System.Data.SqlClient.SqlParameter parto_rdoanno1;
			if ((_to_rdoanno1 == null))
			{
				parto_rdoanno1 = new System.Data.SqlClient.SqlParameter("@to_rdoanno1", System.DBNull.Value);
			}
			else
			{
				parto_rdoanno1 = new System.Data.SqlClient.SqlParameter("@to_rdoanno1", _to_rdoanno1);
			}
			parto_rdoanno1.SqlDbType = System.Data.SqlDbType.SmallInt;
			cmd.Parameters.Add(parto_rdoanno1);
			System.Data.SqlClient.SqlParameter parto_rdoserie1;
			if ((_to_rdoserie1 == null))
			{
				parto_rdoserie1 = new System.Data.SqlClient.SqlParameter("@to_rdoserie1", System.DBNull.Value);
			}
			else
			{
				parto_rdoserie1 = new System.Data.SqlClient.SqlParameter("@to_rdoserie1", _to_rdoserie1);
			}
			parto_rdoserie1.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(parto_rdoserie1);
			System.Data.SqlClient.SqlParameter parto_rdonum1;
			if ((_to_rdonum1 == null))
			{
				parto_rdonum1 = new System.Data.SqlClient.SqlParameter("@to_rdonum1", System.DBNull.Value);
			}
			else
			{
				parto_rdonum1 = new System.Data.SqlClient.SqlParameter("@to_rdonum1", _to_rdonum1);
			}
			parto_rdonum1.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(parto_rdonum1);
			System.Data.SqlClient.SqlParameter parco_comme1;
			if ((_co_comme1 == null))
			{
				parco_comme1 = new System.Data.SqlClient.SqlParameter("@co_comme1", System.DBNull.Value);
			}
			else
			{
				parco_comme1 = new System.Data.SqlClient.SqlParameter("@co_comme1", _co_comme1);
			}
			parco_comme1.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(parco_comme1);
			System.Data.SqlClient.SqlParameter partb_codcage1;
			if ((_tb_codcage1 == null))
			{
				partb_codcage1 = new System.Data.SqlClient.SqlParameter("@tb_codcage1", System.DBNull.Value);
			}
			else
			{
				partb_codcage1 = new System.Data.SqlClient.SqlParameter("@tb_codcage1", _tb_codcage1);
			}
			partb_codcage1.SqlDbType = System.Data.SqlDbType.SmallInt;
			cmd.Parameters.Add(partb_codcage1);
			System.Data.SqlClient.SqlParameter parle_codlead;
			if ((_le_codlead == null))
			{
				parle_codlead = new System.Data.SqlClient.SqlParameter("@le_codlead", System.DBNull.Value);
			}
			else
			{
				parle_codlead = new System.Data.SqlClient.SqlParameter("@le_codlead", _le_codlead);
			}
			parle_codlead.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(parle_codlead);
			System.Data.SqlClient.SqlParameter parop_codoppo;
			if ((_op_codoppo == null))
			{
				parop_codoppo = new System.Data.SqlClient.SqlParameter("@op_codoppo", System.DBNull.Value);
			}
			else
			{
				parop_codoppo = new System.Data.SqlClient.SqlParameter("@op_codoppo", _op_codoppo);
			}
			parop_codoppo.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(parop_codoppo);
		}
		/// <summary>
		/// Restsituisce il comando sql di tipo <see langword="INSERT"/> relativo
		/// all'oggetto corrente
		/// </summary>
		/// <returns>SqlCommand </returns>
		public System.Data.SqlClient.SqlCommand GetInsertCommand()
		{
			System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand();
			Verifica();
			AddParameters(cmd);
			cmd.CommandText = "INSERT INTO BUS_FascicoliAutomatici(CodFascicolo, codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc, AziendaBusiness, ar_codart, mo_tipork, mo_anno, mo_serie, mo_numord, mo_riga, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga, mo_vers, td_tipork, td_anno, td_serie, td_numord, an_conto, pn_datreg, pn_numreg, td_numrda, to_rdotipork, to_rdoanno, to_rdoserie, to_rdonum, co_comme, tb_codcage, td_numrda1, to_rdotipork1, to_rdoanno1, to_rdoserie1, to_rdonum1, co_comme1, tb_codcage1, le_codlead, op_codoppo)";
			cmd.CommandText += " VALUES (@CodFascicolo, @codditt, @tm_tipork, @tm_anno, @tm_serie, @tm_numdoc, @AziendaBusiness, @ar_codart, @mo_tipork, @mo_anno, @mo_serie, @mo_numord, @mo_riga, @mm_tipork, @mm_anno, @mm_serie, @mm_numdoc, @mm_riga, @mo_vers, @td_tipork, @td_anno, @td_serie, @td_numord, @an_conto, @pn_datreg, @pn_numreg, @td_numrda, @to_rdotipork, @to_rdoanno, @to_rdoserie, @to_rdonum, @co_comme, @tb_codcage, @td_numrda1, @to_rdotipork1, @to_rdoanno1, @to_rdoserie1, @to_rdonum1, @co_comme1, @tb_codcage1, @le_codlead, @op_codoppo)";
			return cmd;
		}

		/// <summary>
		/// Inserisco il contenuto dell'oggetto corrente nel DB
		/// </summary>
		/// <returns>Integer </returns>
		public int Insert()
		{
			System.Data.SqlClient.SqlCommand cmd = GetInsertCommand();
			return TnetSql.ExecuteNonQuery(cmd);
		}

		/// <summary>
		/// Restsituisce il comando sql di tipo <see langword="UPDATE"/> relativo
		/// all'oggetto corrente
		/// </summary>
		/// <returns>SqlCommand </returns>
		public System.Data.SqlClient.SqlCommand GetUpdateCommand()
		{
			System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand();
			Verifica();
			AddParameters(cmd);
			cmd.CommandText = "UPDATE BUS_FascicoliAutomatici SET ";
			cmd.CommandText += "codditt = @codditt";
			cmd.CommandText += ",tm_tipork = @tm_tipork";
			cmd.CommandText += ",tm_anno = @tm_anno";
			cmd.CommandText += ",tm_serie = @tm_serie";
			cmd.CommandText += ",tm_numdoc = @tm_numdoc";
			cmd.CommandText += ",AziendaBusiness = @AziendaBusiness";
			cmd.CommandText += ",ar_codart = @ar_codart";
			cmd.CommandText += ",mo_tipork = @mo_tipork";
			cmd.CommandText += ",mo_anno = @mo_anno";
			cmd.CommandText += ",mo_serie = @mo_serie";
			cmd.CommandText += ",mo_numord = @mo_numord";
			cmd.CommandText += ",mo_riga = @mo_riga";
			cmd.CommandText += ",mm_tipork = @mm_tipork";
			cmd.CommandText += ",mm_anno = @mm_anno";
			cmd.CommandText += ",mm_serie = @mm_serie";
			cmd.CommandText += ",mm_numdoc = @mm_numdoc";
			cmd.CommandText += ",mm_riga = @mm_riga";
			cmd.CommandText += ",mo_vers = @mo_vers";
			cmd.CommandText += ",td_tipork = @td_tipork";
			cmd.CommandText += ",td_anno = @td_anno";
			cmd.CommandText += ",td_serie = @td_serie";
			cmd.CommandText += ",td_numord = @td_numord";
			cmd.CommandText += ",an_conto = @an_conto";
			cmd.CommandText += ",pn_datreg = @pn_datreg";
			cmd.CommandText += ",pn_numreg = @pn_numreg";
			cmd.CommandText += ",td_numrda = @td_numrda";
			cmd.CommandText += ",to_rdotipork = @to_rdotipork";
			cmd.CommandText += ",to_rdoanno = @to_rdoanno";
			cmd.CommandText += ",to_rdoserie = @to_rdoserie";
			cmd.CommandText += ",to_rdonum = @to_rdonum";
			cmd.CommandText += ",co_comme = @co_comme";
			cmd.CommandText += ",tb_codcage = @tb_codcage";
			cmd.CommandText += ",td_numrda1 = @td_numrda1";
			cmd.CommandText += ",to_rdotipork1 = @to_rdotipork1";
			cmd.CommandText += ",to_rdoanno1 = @to_rdoanno1";
			cmd.CommandText += ",to_rdoserie1 = @to_rdoserie1";
			cmd.CommandText += ",to_rdonum1 = @to_rdonum1";
			cmd.CommandText += ",co_comme1 = @co_comme1";
			cmd.CommandText += ",tb_codcage1 = @tb_codcage1";
			cmd.CommandText += ",le_codlead = @le_codlead";
			cmd.CommandText += ",op_codoppo = @op_codoppo";
            cmd.CommandText += " WHERE CodFascicolo = @CodFascicolo";
			return cmd;
		}

		/// <summary>
		/// Aggiorno il contenuto dell'oggetto corrente nel DB
		/// </summary>
		/// <returns>Integer </returns>
		public int Update()
		{
			System.Data.SqlClient.SqlCommand cmd = GetUpdateCommand();
			return TnetSql.ExecuteNonQuery(cmd);
		}

		/// <summary>
		/// Restsituisce il comando sql di tipo <see langword="DELETE"/> relativo
		/// all'oggetto corrente
		/// </summary>
		/// <returns>SqlCommand </returns>
		public System.Data.SqlClient.SqlCommand GetDeleteCommand()
		{
			System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand();
			System.Data.SqlClient.SqlParameter parCodFascicolo;
			if ((_CodFascicolo == null))
			{
				parCodFascicolo = new System.Data.SqlClient.SqlParameter("@CodFascicolo", System.DBNull.Value);
			}
			else
			{
				parCodFascicolo = new System.Data.SqlClient.SqlParameter("@CodFascicolo", _CodFascicolo);
			}
			parCodFascicolo.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(parCodFascicolo);
            cmd.CommandText = "DELETE " + "BUS_FascicoliAutomatici WHERE CodFascicolo = @CodFascicolo";
			return cmd;
		}

		/// <summary>
		/// Elimino il contenuto dell'oggetto corrente nel DB
		/// </summary>
		/// <returns>Integer </returns>
		public int Delete()
		{
			System.Data.SqlClient.SqlCommand cmd = GetDeleteCommand();
			return TnetSql.ExecuteNonQuery(cmd);
		}

		/// <summary>
		/// Metodo che salva l'oggetto
		/// </summary>
		public void Save()
		{
			if ((IsNew))
			{
				Insert();
			}
			else
			{
				Update();
			}
		}

		/// <summary>
		/// Restsituisce il comando sql di tipo <see langword="INSERT/UPDATE"/> di salvataggio dei dati
		/// all'oggetto corrente
		/// </summary>
		/// <returns>SqlCommand </returns>
		public System.Data.SqlClient.SqlCommand GetSaveCommand()
		{
			if ((IsNew))
			{
				return GetInsertCommand();
			}
			else
			{
				return GetUpdateCommand();
			}
		}

		#region "Verifica"
		/// <summary>
		///  Controlla che i dati verranno salvati o aggiornati rispettando 
		/// la diemnsione dei campi della tabella
		/// </summary>
		/// <remarks></remarks>
		private void Verifica()
		{
			const string campo_codditt = "Campo " + "codditt" + ": ";
			if (!string.IsNullOrEmpty(_codditt) && (_codditt.Length > 12))
			{
				throw new System.Exception(campo_codditt + "la lunghezza eccede i " + "12" + " caratteri consentiti");
			}
			const string campo_tm_tipork = "Campo " + "tm_tipork" + ": ";
			if (!string.IsNullOrEmpty(_tm_tipork) && (_tm_tipork.Length > 1))
			{
				throw new System.Exception(campo_tm_tipork + "la lunghezza eccede i " + "1" + " caratteri consentiti");
			}
			const string campo_tm_serie = "Campo " + "tm_serie" + ": ";
			if (!string.IsNullOrEmpty(_tm_serie) && (_tm_serie.Length > 3))
			{
				throw new System.Exception(campo_tm_serie + "la lunghezza eccede i " + "3" + " caratteri consentiti");
			}
			const string campo_AziendaBusiness = "Campo " + "AziendaBusiness" + ": ";
			if (!string.IsNullOrEmpty(_AziendaBusiness) && (_AziendaBusiness.Length > 100))
			{
				throw new System.Exception(campo_AziendaBusiness + "la lunghezza eccede i " + "100" + " caratteri consentiti");
			}
			const string campo_ar_codart = "Campo " + "ar_codart" + ": ";
			if (!string.IsNullOrEmpty(_ar_codart) && (_ar_codart.Length > 18))
			{
				throw new System.Exception(campo_ar_codart + "la lunghezza eccede i " + "18" + " caratteri consentiti");
			}
			const string campo_mo_tipork = "Campo " + "mo_tipork" + ": ";
			if (!string.IsNullOrEmpty(_mo_tipork) && (_mo_tipork.Length > 1))
			{
				throw new System.Exception(campo_mo_tipork + "la lunghezza eccede i " + "1" + " caratteri consentiti");
			}
			const string campo_mo_serie = "Campo " + "mo_serie" + ": ";
			if (!string.IsNullOrEmpty(_mo_serie) && (_mo_serie.Length > 3))
			{
				throw new System.Exception(campo_mo_serie + "la lunghezza eccede i " + "3" + " caratteri consentiti");
			}
			const string campo_mm_tipork = "Campo " + "mm_tipork" + ": ";
			if (!string.IsNullOrEmpty(_mm_tipork) && (_mm_tipork.Length > 1))
			{
				throw new System.Exception(campo_mm_tipork + "la lunghezza eccede i " + "1" + " caratteri consentiti");
			}
			const string campo_mm_serie = "Campo " + "mm_serie" + ": ";
			if (!string.IsNullOrEmpty(_mm_serie) && (_mm_serie.Length > 3))
			{
				throw new System.Exception(campo_mm_serie + "la lunghezza eccede i " + "3" + " caratteri consentiti");
			}
			const string campo_td_tipork = "Campo " + "td_tipork" + ": ";
			if (!string.IsNullOrEmpty(_td_tipork) && (_td_tipork.Length > 1))
			{
				throw new System.Exception(campo_td_tipork + "la lunghezza eccede i " + "1" + " caratteri consentiti");
			}
			const string campo_td_serie = "Campo " + "td_serie" + ": ";
			if (!string.IsNullOrEmpty(_td_serie) && (_td_serie.Length > 3))
			{
				throw new System.Exception(campo_td_serie + "la lunghezza eccede i " + "3" + " caratteri consentiti");
			}
			const string campo_to_rdotipork = "Campo " + "to_rdotipork" + ": ";
			if (!string.IsNullOrEmpty(_to_rdotipork) && (_to_rdotipork.Length > 1))
			{
				throw new System.Exception(campo_to_rdotipork + "la lunghezza eccede i " + "1" + " caratteri consentiti");
			}
			const string campo_to_rdoserie = "Campo " + "to_rdoserie" + ": ";
			if (!string.IsNullOrEmpty(_to_rdoserie) && (_to_rdoserie.Length > 1))
			{
				throw new System.Exception(campo_to_rdoserie + "la lunghezza eccede i " + "1" + " caratteri consentiti");
			}
			const string campo_to_rdotipork1 = "Campo " + "to_rdotipork1" + ": ";
			if (!string.IsNullOrEmpty(_to_rdotipork1) && (_to_rdotipork1.Length > 1))
			{
				throw new System.Exception(campo_to_rdotipork1 + "la lunghezza eccede i " + "1" + " caratteri consentiti");
			}
			const string campo_to_rdoserie1 = "Campo " + "to_rdoserie1" + ": ";
			if (!string.IsNullOrEmpty(_to_rdoserie1) && (_to_rdoserie1.Length > 1))
			{
				throw new System.Exception(campo_to_rdoserie1 + "la lunghezza eccede i " + "1" + " caratteri consentiti");
			}
		}

		///  <summary>
		///  Restituisce la lunghezza del campo passato come parametro
		///  </summary> 
		public static int GetLength(string campo)
		{
			if ((campo == "codditt"))
			{
				return 12;
			}
			else if ((campo == "tm_tipork"))
			{
				return 1;
			}
			else if ((campo == "tm_serie"))
			{
				return 3;
			}
			else if ((campo == "AziendaBusiness"))
			{
				return 100;
			}
			else if ((campo == "ar_codart"))
			{
				return 18;
			}
			else if ((campo == "mo_tipork"))
			{
				return 1;
			}
			else if ((campo == "mo_serie"))
			{
				return 3;
			}
			else if ((campo == "mm_tipork"))
			{
				return 1;
			}
			else if ((campo == "mm_serie"))
			{
				return 3;
			}
			else if ((campo == "td_tipork"))
			{
				return 1;
			}
			else if ((campo == "td_serie"))
			{
				return 3;
			}
			else if ((campo == "to_rdotipork"))
			{
				return 1;
			}
			else if ((campo == "to_rdoserie"))
			{
				return 1;
			}
			else if ((campo == "to_rdotipork1"))
			{
				return 1;
			}
			else if ((campo == "to_rdoserie1"))
			{
				return 1;
			}
			return -1;
		}
		#endregion

		/// <summary>
		/// Funzione per eliminare i fascicoli di una ditta 
		/// </summary>
		/// <param name="nomeDitta">(string) inserire il nome della ditta da eliminare</param>
		/// <returns>SqlCommand </returns>
		public static System.Data.SqlClient.SqlCommand GetDeleteCommand(string nomeDitta)
		{
			var cmd = new System.Data.SqlClient.SqlCommand();
			System.Data.SqlClient.SqlParameter parDitta;
			if ((nomeDitta == null))
			{
				parDitta = new System.Data.SqlClient.SqlParameter("@Ditta", System.DBNull.Value);
			}
			else
			{
				parDitta = new System.Data.SqlClient.SqlParameter("@Ditta", nomeDitta);
			}
			parDitta.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(parDitta);
			cmd.CommandText = "DELETE FROM " + "BUS_FascicoliAutomatici WHERE CodFascicolo IN (SELECT Codice " + " FROM Fascicoli_Testa WHERE CodiceDitta = @Ditta )";
			return cmd;
		}

		/// <summary>
		/// Funzione per ottenerei i fascicoli a cui è possibile associare un nuovo fascicolo
		/// </summary>
		/// <param name="par_CodDitta">(Variant) [DIC 4] inserire il codice della ditta</param>
		/// <param name="par_codFascicolo">(Variant) [DIC 8] inserire il codice del fascicolo al quale si vogliono cercare ass</param>
		/// <param name="bIsAmministarore">(Boolean) [DIC 16] inserire true se l'utente è amministratore </param>
		/// <param name="par_login">(string) [DIC 32] inserire login utente utilizzata se bIsAmministarore = false</param>
		/// <returns>Dictionary<(Of <(<Integer, string>)>)> </returns>
		public static System.Collections.Generic.Dictionary<int, string> GetFascicoliAssociabiliAFascicolo(object par_CodDitta, object par_codFascicolo, bool bIsAmministarore, string par_login)
		{
			var cmd = new System.Data.SqlClient.SqlCommand();
			string strCmd = "declare @query varchar(max) declare @codFascicolo int declare @s NVARCHAR(max) declare @MyParams NVARCHAR(max) ";
			strCmd += " declare @parmQuery NVARCHAR(max) declare @codDitt NVARCHAR(max)";
			strCmd += " set @codDitt=@parCodDitta   set @codFascicolo= @parCodFascicolo ";
			cmd.Parameters.AddWithValue("@parCodDitta", Convert.ToString(par_CodDitta));
			cmd.Parameters.AddWithValue("@parCodFascicolo", par_codFascicolo.ToString());
			strCmd += "  set @query='' ";
			strCmd += " set @query=' select @parm1OUT    = '+'''select * from bus_fascicoliautomatici where ''+' ";
			strCmd += " select @query=@query+'case when ' + column_name + ' is null then '' ' + column_name + ' is  null  and '' else '' ' + column_name + ' is  not null  and       '' end + ' ";
			strCmd += " from INFORMATION_SCHEMA.COLUMNS where TABLE_NAME='bus_fascicoliautomatici'";
			strCmd += "            set @query=@query+'''1=1''' ";
			strCmd += "            set @query=@query+' from  bus_fascicoliautomatici ' ";
			strCmd += "            set @query=@query+'where CodFascicolo = @codFascicoloSql '  ";
			strCmd += "            SELECT @s=@query ";
			strCmd += " SELECT               @MyParams  =N'@codFascicoloSql int ,  @parm1OUT NVARCHAR(max) OUTPUT' ";
			strCmd += " EXEC sp_ExecuteSQL @stmt = @s, ";
			strCmd += "                   @params = @MyParams, ";
			strCmd += "                   @codFascicoloSql = @codFascicolo, ";
			strCmd += "                   @parm1OUT=@parmQuery OUTPUT ";
			strCmd += " set @parmQuery=@parmQuery+ ' and CodFascicolo<> @codFascicoloSql '  ";
			strCmd += " SELECT               @MyParams  =N'@codFascicoloSql int , @codiceditta   NVARCHAR(max), @login NVARCHAR(max)' ";
			strCmd += " set @parmQuery='SELECT   Fascicoli_Testa.Codice as CodFascicolo , Fascicoli_Testa.Descrizione  as descrizioneFascicolo";
			strCmd += " FROM         Fascicoli_Testa INNER JOIN( '+@parmQuery + ') as BF ";
			strCmd += " ON BF.CodFascicolo = Fascicoli_Testa.Codice ";
			if (bIsAmministarore == false)
			{
				strCmd += "inner join   ";
				strCmd += "	  (			SELECT DISTINCT DirittiGruppi.Codice as codFasc  ";
				strCmd += "                 FROM         Gruppi_AssociazioneUtenti   ";
				strCmd += "                                 INNER JOIN  DirittiGruppi   ";
				strCmd += "                                 ON Gruppi_AssociazioneUtenti.CodGruppo = DirittiGruppi.CodGruppo   ";
				strCmd += "                                 INNER JOIN  DirittiGruppiDitta  ";
				strCmd += "                                 ON Gruppi_AssociazioneUtenti.CodGruppo = DirittiGruppiDitta.CodGruppo   ";
				strCmd += "                                  WHERE     ";
				strCmd += "                                (Gruppi_AssociazioneUtenti.Utente = @login)  ";
				strCmd += "                                 AND ";
				strCmd += "                                      (DirittiGruppi.Tipo = ''F'') ";
				strCmd += "                                        AND (DirittiGruppi.Lettura = ''S'' or DirittiGruppi.Scrittura = ''S'')  ";
				strCmd += "                                    AND (DirittiGruppiDitta.Lettura = ''S'' or DirittiGruppiDitta.Scrittura = ''S'') ";
				strCmd += "							 )as diritti  ";
				strCmd += "                               on diritti.codFasc=Fascicoli_Testa.Codice  ";
			}
			strCmd += " WHERE     (Fascicoli_Testa.CodiceDitta = @codiceditta ) ORDER BY descrizioneFascicolo  ' ";
			strCmd += "EXEC sp_ExecuteSQL @stmt = @parmQuery, @params = @MyParams,   @codFascicoloSql = @codFascicolo,              @codiceditta=@codDitt, @login=@parLogin ";
			cmd.Parameters.AddWithValue("@parLogin", par_login ?? "");

			cmd.CommandText = strCmd;
			var d = TnetSql.ExecuteReader(cmd);
			if (d != null && d.Rows.Count > 0)
			{

				return (from dr in d.AsEnumerable() select new { CodFascicolo = dr["CodFascicolo"], descrizioneFascicolo = dr["descrizioneFascicolo"]}).ToDictionary(kvp => (int)kvp.CodFascicolo, kvp => (string)kvp.descrizioneFascicolo);
			}

			return null;
		}

		#region "Campi della tabella"
		public struct Columns
		{
			public const string CodFascicolo = "CodFascicolo";
			public const string codditt = "codditt";
			public const string tm_tipork = "tm_tipork";
			public const string tm_anno = "tm_anno";
			public const string tm_serie = "tm_serie";
			public const string tm_numdoc = "tm_numdoc";
			public const string AziendaBusiness = "AziendaBusiness";
			public const string ar_codart = "ar_codart";
			public const string mo_tipork = "mo_tipork";
			public const string mo_anno = "mo_anno";
			public const string mo_serie = "mo_serie";
			public const string mo_numord = "mo_numord";
			public const string mo_riga = "mo_riga";
			public const string mm_tipork = "mm_tipork";
			public const string mm_anno = "mm_anno";
			public const string mm_serie = "mm_serie";
			public const string mm_numdoc = "mm_numdoc";
			public const string mm_riga = "mm_riga";
			public const string mo_vers = "mo_vers";
			public const string td_tipork = "td_tipork";
			public const string td_anno = "td_anno";
			public const string td_serie = "td_serie";
			public const string td_numord = "td_numord";
			public const string an_conto = "an_conto";
			public const string pn_datreg = "pn_datreg";
			public const string pn_numreg = "pn_numreg";
			public const string td_numrda = "td_numrda";
			public const string to_rdotipork = "to_rdotipork";
			public const string to_rdoanno = "to_rdoanno";
			public const string to_rdoserie = "to_rdoserie";
			public const string to_rdonum = "to_rdonum";
			public const string co_comme = "co_comme";
			public const string tb_codcage = "tb_codcage";
			public const string td_numrda1 = "td_numrda1";
			public const string to_rdotipork1 = "to_rdotipork1";
			public const string to_rdoanno1 = "to_rdoanno1";
			public const string to_rdoserie1 = "to_rdoserie1";
			public const string to_rdonum1 = "to_rdonum1";
			public const string co_comme1 = "co_comme1";
			public const string tb_codcage1 = "tb_codcage1";
			public const string le_codlead = "le_codlead";
			public const string op_codoppo = "op_codoppo";
		}

		public struct ColumnsFix
		{
			public const string pn_datreg_Str = "pn_datreg_Str";
		}
		#endregion
		///<summary>
		///Ottiene il fascicolo automatico alassatto a una commessa nella specifica azienda
		///</summary>
		public static BUS_FascicoliAutomatici GetFascicoloAutomaticoByCodCommessa(object par_CodDitta,object par_AzBusiness, object par_CodCommessa)
		{
			var TQuery = new BUS_FascicoliAutomatici_Query();
			TQuery.AddWhereUguale("co_comme", par_CodCommessa);
			TQuery.AddWhereUguale("codditt", par_CodDitta);
			TQuery.AddWhereUguale("AziendaBusiness", par_AzBusiness);
			BUS_FascicoliAutomatici_Collection TColl = TQuery.GetCollection();

			if (TColl.Count > 0)
			{
				return TColl[0];
			}
			else
			{
				return null;
			}
		}

		///<summary>
		///Ottiene il fascicolo automatico alassatto a un cod opportunita nella specifica azienda
		///</summary>
		public static BUS_FascicoliAutomatici GetFascicoloAutomaticoByCodOppo(object par_CodDitta,object par_AzBusiness,object par_CodOppo)
		{
			var TQuery = new BUS_FascicoliAutomatici_Query();
			TQuery.AddWhereUguale("op_codoppo", par_CodOppo);
			TQuery.AddWhereUguale("codditt", par_CodDitta);
			TQuery.AddWhereUguale("AziendaBusiness", par_AzBusiness);
			BUS_FascicoliAutomatici_Collection TColl = TQuery.GetCollection();

			if (TColl.Count > 0)
			{
				return TColl[0];
			}
			else
			{
				return null;
			}
		}

		///<summary>
		///Ottiene il fascicolo automatico alassatto a un'offerta nella specifica azienda
		///</summary>
		public static BUS_FascicoliAutomatici GetFascicoloAutomaticoByCodOfferta(object par_CodDitta,object par_AzBusiness, object par_td_anno, object par_td_numord, object par_td_serie, object par_td_tipork)
		{
			var TQuery = new BUS_FascicoliAutomatici_Query();
			TQuery.AddWhereUguale(BUS_FascicoliAutomatici.Columns.codditt, par_CodDitta);
			TQuery.AddWhereUguale(BUS_FascicoliAutomatici.Columns.AziendaBusiness, par_AzBusiness);
			TQuery.AddWhereUguale(BUS_FascicoliAutomatici.Columns.td_anno, par_td_anno);
			TQuery.AddWhereUguale(BUS_FascicoliAutomatici.Columns.td_numord, par_td_numord);
			TQuery.AddWhereUguale(BUS_FascicoliAutomatici.Columns.td_serie, par_td_serie);
			TQuery.AddWhereUguale(BUS_FascicoliAutomatici.Columns.td_tipork, par_td_tipork);
            BUS_FascicoliAutomatici_Collection TColl = TQuery.GetCollection();

			if (TColl.Count > 0)
			{
				return TColl[0];
			}
			else
			{
				return null;
			}
		}

		#endregion
	}
}
