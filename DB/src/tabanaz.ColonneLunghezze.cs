using System;
using System.Data.SqlTypes;
using System.Data.SqlClient;
using System.Dynamic;

using System.Data.Common;

namespace DB
{
	public partial class tabanaz : EntityGeneric
	{
		#region COLUMNS' LENGTHS
		public static int GetLength(string campo)
		{
			if (campo == "codditt") return 12;
			
			if (campo == "tb_azrags1") return 50;
			
			if (campo == "tb_azrags2") return 50;
			
			if (campo == "tb_azindir") return 35;
			
			if (campo == "tb_azcap") return 9;
			
			if (campo == "tb_azcitta") return 50;
			
			if (campo == "tb_azprov") return 2;
			
			if (campo == "tb_azcodf") return 16;
			
			if (campo == "tb_azpiva") return 11;
			
			if (campo == "tb_uffiva") return 20;
			
			if (campo == "tb_mentri") return 1;
			
			if (campo == "tb_ventil") return 1;
			
			if (campo == "tb_locnasc") return 50;
			
			if (campo == "tb_pronasc") return 2;
			
			if (campo == "tb_sesso") return 1;
			
			if (campo == "tb_perfis") return 1;
			
			if (campo == "tb_descatt") return 50;
			
			if (campo == "tb_codattx") return 6;
			
			if (campo == "tb_multatt") return 1;
			
			if (campo == "tb_regautotr") return 1;
			
			if (campo == "tb_intraper") return 1;
			
			if (campo == "tb_intraperacq") return 1;
			
			if (campo == "tb_azcodpcon") return 12;
			
			if (campo == "tb_azgestscad") return 1;
			
			if (campo == "tb_azstato") return 3;
			
			if (campo == "tb_azpersfg") return 1;
			
			if (campo == "tb_azprofes") return 1;
			
			if (campo == "tb_azcondom") return 1;
			
			if (campo == "tb_azcodcomu") return 5;
			
			if (campo == "tb_azsiglaric") return 20;
			
			if (campo == "tb_azcognome") return 30;
			
			if (campo == "tb_aznome") return 30;
			
			if (campo == "tb_azcodcomn") return 5;
			
			if (campo == "tb_aznazion1") return 3;
			
			if (campo == "tb_aznazion2") return 3;
			
			if (campo == "tb_aztelef") return 18;
			
			if (campo == "tb_azfaxtlx") return 18;
			
			if (campo == "tb_azemail") return 50;
			
			if (campo == "tb_azwebsite") return 50;
			
			if (campo == "tb_azusaem") return 1;
			
			if (campo == "tb_azopnome") return 20;
			
			if (campo == "tb_azwebuid") return 20;
			
			if (campo == "tb_azwebpwd") return 20;
			
			if (campo == "tb_azstanasc") return 3;
			
			if (campo == "tb_azcodfisest") return 25;
			
			if (campo == "tb_azcell") return 18;
			
			if (campo == "tb_aztitolo") return 8;
			
			if (campo == "tb_azcoddpr") return 12;
			
			if (campo == "tb_azsolo740") return 1;
			
			if (campo == "tb_azstatofed") return 30;
			
			if (campo == "tb_azdoppes") return 1;
			
			if (campo == "tb_azsoggresi") return 1;
			
			if (campo == "tb_azomocodice") return 1;
			
			if (campo == "tb_azestcodiso") return 3;
			
			if (campo == "tb_azestpariva") return 12;
			
			if (campo == "tb_aznrtipo") return 1;
			
			if (campo == "tb_azesconc") return 1;
			
			if (campo == "tb_siglasoc") return 15;
			
			if (campo == "tb_azrifriba") return 12;
			
			if (campo == "tb_azcodcc") return 12;
			
			if (campo == "tb_azdichuni") return 1;
			
			if (campo == "tb_flriccf") return 1;
			
			return -1;
		}
		#endregion
		
		#region STRUCTS
		/// <summary>
		/// Represents the columns of the <c>ANAGRAFICA AZIENDALE (NT)</c> table.
		/// </summary>
		public struct Columns
		{
			///<summary>
			/// Represents the column <c>codditt</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Length : <c>12</c>.</para>
			///<para>Data type : <c>Varchar</c>.</para>
			///</summary>
			public const string codditt = "codditt";
			
			///<summary>
			/// Represents the column <c>tb_codanaz</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>SmallInt</c>.</para>
			///</summary>
			public const string tb_codanaz = "tb_codanaz";
			
			///<summary>
			/// Represents the column <c>tb_azrags1</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Length : <c>50</c>.</para>
			///<para>Data type : <c>Varchar</c>.</para>
			///</summary>
			public const string tb_azrags1 = "tb_azrags1";
			
			///<summary>
			/// Represents the column <c>tb_azrags2</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Length : <c>50</c>.</para>
			///<para>Data type : <c>Varchar</c>.</para>
			///</summary>
			public const string tb_azrags2 = "tb_azrags2";
			
			///<summary>
			/// Represents the column <c>tb_azindir</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Length : <c>35</c>.</para>
			///<para>Data type : <c>Varchar</c>.</para>
			///</summary>
			public const string tb_azindir = "tb_azindir";
			
			///<summary>
			/// Represents the column <c>tb_azcap</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Length : <c>9</c>.</para>
			///<para>Data type : <c>Varchar</c>.</para>
			///</summary>
			public const string tb_azcap = "tb_azcap";
			
			///<summary>
			/// Represents the column <c>tb_azcitta</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Length : <c>50</c>.</para>
			///<para>Data type : <c>Varchar</c>.</para>
			///</summary>
			public const string tb_azcitta = "tb_azcitta";
			
			///<summary>
			/// Represents the column <c>tb_azprov</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Length : <c>2</c>.</para>
			///<para>Data type : <c>Varchar</c>.</para>
			///</summary>
			public const string tb_azprov = "tb_azprov";
			
			///<summary>
			/// Represents the column <c>tb_azcodf</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Length : <c>16</c>.</para>
			///<para>Data type : <c>Varchar</c>.</para>
			///</summary>
			public const string tb_azcodf = "tb_azcodf";
			
			///<summary>
			/// Represents the column <c>tb_azpiva</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Length : <c>11</c>.</para>
			///<para>Data type : <c>Varchar</c>.</para>
			///</summary>
			public const string tb_azpiva = "tb_azpiva";
			
			///<summary>
			/// Represents the column <c>tb_mascli_1</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>Int</c>.</para>
			///</summary>
			public const string tb_mascli_1 = "tb_mascli_1";
			
			///<summary>
			/// Represents the column <c>tb_mascli_2</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>Int</c>.</para>
			///</summary>
			public const string tb_mascli_2 = "tb_mascli_2";
			
			///<summary>
			/// Represents the column <c>tb_mascli_3</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>Int</c>.</para>
			///</summary>
			public const string tb_mascli_3 = "tb_mascli_3";
			
			///<summary>
			/// Represents the column <c>tb_mascli_4</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>Int</c>.</para>
			///</summary>
			public const string tb_mascli_4 = "tb_mascli_4";
			
			///<summary>
			/// Represents the column <c>tb_mascli_5</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>Int</c>.</para>
			///</summary>
			public const string tb_mascli_5 = "tb_mascli_5";
			
			///<summary>
			/// Represents the column <c>tb_mascli_6</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>Int</c>.</para>
			///</summary>
			public const string tb_mascli_6 = "tb_mascli_6";
			
			///<summary>
			/// Represents the column <c>tb_mascli_7</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>Int</c>.</para>
			///</summary>
			public const string tb_mascli_7 = "tb_mascli_7";
			
			///<summary>
			/// Represents the column <c>tb_mascli_8</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>Int</c>.</para>
			///</summary>
			public const string tb_mascli_8 = "tb_mascli_8";
			
			///<summary>
			/// Represents the column <c>tb_mascli_9</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>Int</c>.</para>
			///</summary>
			public const string tb_mascli_9 = "tb_mascli_9";
			
			///<summary>
			/// Represents the column <c>tb_mascli_10</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>Int</c>.</para>
			///</summary>
			public const string tb_mascli_10 = "tb_mascli_10";
			
			///<summary>
			/// Represents the column <c>tb_masfor_1</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>Int</c>.</para>
			///</summary>
			public const string tb_masfor_1 = "tb_masfor_1";
			
			///<summary>
			/// Represents the column <c>tb_masfor_2</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>Int</c>.</para>
			///</summary>
			public const string tb_masfor_2 = "tb_masfor_2";
			
			///<summary>
			/// Represents the column <c>tb_masfor_3</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>Int</c>.</para>
			///</summary>
			public const string tb_masfor_3 = "tb_masfor_3";
			
			///<summary>
			/// Represents the column <c>tb_masfor_4</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>Int</c>.</para>
			///</summary>
			public const string tb_masfor_4 = "tb_masfor_4";
			
			///<summary>
			/// Represents the column <c>tb_masfor_5</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>Int</c>.</para>
			///</summary>
			public const string tb_masfor_5 = "tb_masfor_5";
			
			///<summary>
			/// Represents the column <c>tb_masfor_6</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>Int</c>.</para>
			///</summary>
			public const string tb_masfor_6 = "tb_masfor_6";
			
			///<summary>
			/// Represents the column <c>tb_masfor_7</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>Int</c>.</para>
			///</summary>
			public const string tb_masfor_7 = "tb_masfor_7";
			
			///<summary>
			/// Represents the column <c>tb_masfor_8</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>Int</c>.</para>
			///</summary>
			public const string tb_masfor_8 = "tb_masfor_8";
			
			///<summary>
			/// Represents the column <c>tb_masfor_9</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>Int</c>.</para>
			///</summary>
			public const string tb_masfor_9 = "tb_masfor_9";
			
			///<summary>
			/// Represents the column <c>tb_masfor_10</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>Int</c>.</para>
			///</summary>
			public const string tb_masfor_10 = "tb_masfor_10";
			
			///<summary>
			/// Represents the column <c>tb_mesech</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>SmallInt</c>.</para>
			///</summary>
			public const string tb_mesech = "tb_mesech";
			
			///<summary>
			/// Represents the column <c>tb_crediva</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>Decimal</c>.</para>
			///</summary>
			public const string tb_crediva = "tb_crediva";
			
			///<summary>
			/// Represents the column <c>tb_uffiva</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Length : <c>20</c>.</para>
			///<para>Data type : <c>Varchar</c>.</para>
			///</summary>
			public const string tb_uffiva = "tb_uffiva";
			
			///<summary>
			/// Represents the column <c>tb_escomp</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>SmallInt</c>.</para>
			///</summary>
			public const string tb_escomp = "tb_escomp";
			
			///<summary>
			/// Represents the column <c>tb_codatt</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>SmallInt</c>.</para>
			///</summary>
			public const string tb_codatt = "tb_codatt";
			
			///<summary>
			/// Represents the column <c>tb_mentri</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Length : <c>1</c>.</para>
			///<para>Data type : <c>Varchar</c>.</para>
			///</summary>
			public const string tb_mentri = "tb_mentri";
			
			///<summary>
			/// Represents the column <c>tb_dtulliq</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>DateTime</c>.</para>
			///</summary>
			public const string tb_dtulliq = "tb_dtulliq";
			
			///<summary>
			/// Represents the column <c>tb_plafond</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>Decimal</c>.</para>
			///</summary>
			public const string tb_plafond = "tb_plafond";
			
			///<summary>
			/// Represents the column <c>tb_ventil</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Length : <c>1</c>.</para>
			///<para>Data type : <c>Varchar</c>.</para>
			///</summary>
			public const string tb_ventil = "tb_ventil";
			
			///<summary>
			/// Represents the column <c>tb_aztmacq_1</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>SmallInt</c>.</para>
			///</summary>
			public const string tb_aztmacq_1 = "tb_aztmacq_1";
			
			///<summary>
			/// Represents the column <c>tb_aztmacq_2</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>SmallInt</c>.</para>
			///</summary>
			public const string tb_aztmacq_2 = "tb_aztmacq_2";
			
			///<summary>
			/// Represents the column <c>tb_aztmacq_3</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>SmallInt</c>.</para>
			///</summary>
			public const string tb_aztmacq_3 = "tb_aztmacq_3";
			
			///<summary>
			/// Represents the column <c>tb_aztmacq_4</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>SmallInt</c>.</para>
			///</summary>
			public const string tb_aztmacq_4 = "tb_aztmacq_4";
			
			///<summary>
			/// Represents the column <c>tb_aztmacq_5</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>SmallInt</c>.</para>
			///</summary>
			public const string tb_aztmacq_5 = "tb_aztmacq_5";
			
			///<summary>
			/// Represents the column <c>tb_aztmacq_6</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>SmallInt</c>.</para>
			///</summary>
			public const string tb_aztmacq_6 = "tb_aztmacq_6";
			
			///<summary>
			/// Represents the column <c>tb_aztmacq_7</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>SmallInt</c>.</para>
			///</summary>
			public const string tb_aztmacq_7 = "tb_aztmacq_7";
			
			///<summary>
			/// Represents the column <c>tb_aztmacq_8</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>SmallInt</c>.</para>
			///</summary>
			public const string tb_aztmacq_8 = "tb_aztmacq_8";
			
			///<summary>
			/// Represents the column <c>tb_aztmacq_9</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>SmallInt</c>.</para>
			///</summary>
			public const string tb_aztmacq_9 = "tb_aztmacq_9";
			
			///<summary>
			/// Represents the column <c>tb_dtullg</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>DateTime</c>.</para>
			///</summary>
			public const string tb_dtullg = "tb_dtullg";
			
			///<summary>
			/// Represents the column <c>tb_rgullg</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>Int</c>.</para>
			///</summary>
			public const string tb_rgullg = "tb_rgullg";
			
			///<summary>
			/// Represents the column <c>tb_riullg</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>Int</c>.</para>
			///</summary>
			public const string tb_riullg = "tb_riullg";
			
			///<summary>
			/// Represents the column <c>tb_prdalg</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>Decimal</c>.</para>
			///</summary>
			public const string tb_prdalg = "tb_prdalg";
			
			///<summary>
			/// Represents the column <c>tb_pravlg</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>Decimal</c>.</para>
			///</summary>
			public const string tb_pravlg = "tb_pravlg";
			
			///<summary>
			/// Represents the column <c>tb_dtulel</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>DateTime</c>.</para>
			///</summary>
			public const string tb_dtulel = "tb_dtulel";
			
			///<summary>
			/// Represents the column <c>tb_rgulel</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>Int</c>.</para>
			///</summary>
			public const string tb_rgulel = "tb_rgulel";
			
			///<summary>
			/// Represents the column <c>tb_dtulgm</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>DateTime</c>.</para>
			///</summary>
			public const string tb_dtulgm = "tb_dtulgm";
			
			///<summary>
			/// Represents the column <c>tb_riulgm</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>Int</c>.</para>
			///</summary>
			public const string tb_riulgm = "tb_riulgm";
			
			///<summary>
			/// Represents the column <c>tb_prcagm</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>Float</c>.</para>
			///</summary>
			public const string tb_prcagm = "tb_prcagm";
			
			///<summary>
			/// Represents the column <c>tb_prscgm</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>Float</c>.</para>
			///</summary>
			public const string tb_prscgm = "tb_prscgm";
			
			///<summary>
			/// Represents the column <c>tb_dtulap</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>DateTime</c>.</para>
			///</summary>
			public const string tb_dtulap = "tb_dtulap";
			
			///<summary>
			/// Represents the column <c>tb_dtulst</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>DateTime</c>.</para>
			///</summary>
			public const string tb_dtulst = "tb_dtulst";
			
			///<summary>
			/// Represents the column <c>tb_dtatsw</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>DateTime</c>.</para>
			///</summary>
			public const string tb_dtatsw = "tb_dtatsw";
			
			///<summary>
			/// Represents the column <c>tb_oratsw</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>Int</c>.</para>
			///</summary>
			public const string tb_oratsw = "tb_oratsw";
			
			///<summary>
			/// Represents the column <c>tb_dtavsw</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>DateTime</c>.</para>
			///</summary>
			public const string tb_dtavsw = "tb_dtavsw";
			
			///<summary>
			/// Represents the column <c>tb_oravsw</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>Int</c>.</para>
			///</summary>
			public const string tb_oravsw = "tb_oravsw";
			
			///<summary>
			/// Represents the column <c>tb_dtulrv</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>DateTime</c>.</para>
			///</summary>
			public const string tb_dtulrv = "tb_dtulrv";
			
			///<summary>
			/// Represents the column <c>tb_dtulsv</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>DateTime</c>.</para>
			///</summary>
			public const string tb_dtulsv = "tb_dtulsv";
			
			///<summary>
			/// Represents the column <c>tb_recuiva</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>Float</c>.</para>
			///</summary>
			public const string tb_recuiva = "tb_recuiva";
			
			///<summary>
			/// Represents the column <c>tb_ac12iva</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>Decimal</c>.</para>
			///</summary>
			public const string tb_ac12iva = "tb_ac12iva";
			
			///<summary>
			/// Represents the column <c>tb_dtulrci</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>DateTime</c>.</para>
			///</summary>
			public const string tb_dtulrci = "tb_dtulrci";
			
			///<summary>
			/// Represents the column <c>tb_dtulrcv</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>DateTime</c>.</para>
			///</summary>
			public const string tb_dtulrcv = "tb_dtulrcv";
			
			///<summary>
			/// Represents the column <c>tb_rgulrci</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>Int</c>.</para>
			///</summary>
			public const string tb_rgulrci = "tb_rgulrci";
			
			///<summary>
			/// Represents the column <c>tb_rgulrcv</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>Int</c>.</para>
			///</summary>
			public const string tb_rgulrcv = "tb_rgulrcv";
			
			///<summary>
			/// Represents the column <c>tb_dtulaca</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>DateTime</c>.</para>
			///</summary>
			public const string tb_dtulaca = "tb_dtulaca";
			
			///<summary>
			/// Represents the column <c>tb_datnasc</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>DateTime</c>.</para>
			///</summary>
			public const string tb_datnasc = "tb_datnasc";
			
			///<summary>
			/// Represents the column <c>tb_locnasc</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Length : <c>50</c>.</para>
			///<para>Data type : <c>Varchar</c>.</para>
			///</summary>
			public const string tb_locnasc = "tb_locnasc";
			
			///<summary>
			/// Represents the column <c>tb_pronasc</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Length : <c>2</c>.</para>
			///<para>Data type : <c>Varchar</c>.</para>
			///</summary>
			public const string tb_pronasc = "tb_pronasc";
			
			///<summary>
			/// Represents the column <c>tb_sesso</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Length : <c>1</c>.</para>
			///<para>Data type : <c>Varchar</c>.</para>
			///</summary>
			public const string tb_sesso = "tb_sesso";
			
			///<summary>
			/// Represents the column <c>tb_perfis</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Length : <c>1</c>.</para>
			///<para>Data type : <c>Varchar</c>.</para>
			///</summary>
			public const string tb_perfis = "tb_perfis";
			
			///<summary>
			/// Represents the column <c>tb_natura</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>SmallInt</c>.</para>
			///</summary>
			public const string tb_natura = "tb_natura";
			
			///<summary>
			/// Represents the column <c>tb_descatt</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Length : <c>50</c>.</para>
			///<para>Data type : <c>Varchar</c>.</para>
			///</summary>
			public const string tb_descatt = "tb_descatt";
			
			///<summary>
			/// Represents the column <c>tb_subcdat</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>SmallInt</c>.</para>
			///</summary>
			public const string tb_subcdat = "tb_subcdat";
			
			///<summary>
			/// Represents the column <c>tb_dtulppj</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>DateTime</c>.</para>
			///</summary>
			public const string tb_dtulppj = "tb_dtulppj";
			
			///<summary>
			/// Represents the column <c>tb_dtulmrp</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>DateTime</c>.</para>
			///</summary>
			public const string tb_dtulmrp = "tb_dtulmrp";
			
			///<summary>
			/// Represents the column <c>tb_plafond2</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>Decimal</c>.</para>
			///</summary>
			public const string tb_plafond2 = "tb_plafond2";
			
			///<summary>
			/// Represents the column <c>tb_plafond3</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>Decimal</c>.</para>
			///</summary>
			public const string tb_plafond3 = "tb_plafond3";
			
			///<summary>
			/// Represents the column <c>tb_dtulplaf</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>DateTime</c>.</para>
			///</summary>
			public const string tb_dtulplaf = "tb_dtulplaf";
			
			///<summary>
			/// Represents the column <c>tb_dtulplaf2</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>DateTime</c>.</para>
			///</summary>
			public const string tb_dtulplaf2 = "tb_dtulplaf2";
			
			///<summary>
			/// Represents the column <c>tb_dtulplaf3</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>DateTime</c>.</para>
			///</summary>
			public const string tb_dtulplaf3 = "tb_dtulplaf3";
			
			///<summary>
			/// Represents the column <c>tb_codattx</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Length : <c>6</c>.</para>
			///<para>Data type : <c>Varchar</c>.</para>
			///</summary>
			public const string tb_codattx = "tb_codattx";
			
			///<summary>
			/// Represents the column <c>tb_multatt</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Length : <c>1</c>.</para>
			///<para>Data type : <c>Varchar</c>.</para>
			///</summary>
			public const string tb_multatt = "tb_multatt";
			
			///<summary>
			/// Represents the column <c>tb_regautotr</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Length : <c>1</c>.</para>
			///<para>Data type : <c>Varchar</c>.</para>
			///</summary>
			public const string tb_regautotr = "tb_regautotr";
			
			///<summary>
			/// Represents the column <c>tb_crivacomp</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>Decimal</c>.</para>
			///</summary>
			public const string tb_crivacomp = "tb_crivacomp";
			
			///<summary>
			/// Represents the column <c>tb_crivacut</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>Decimal</c>.</para>
			///</summary>
			public const string tb_crivacut = "tb_crivacut";
			
			///<summary>
			/// Represents the column <c>tb_crivacompa</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>Decimal</c>.</para>
			///</summary>
			public const string tb_crivacompa = "tb_crivacompa";
			
			///<summary>
			/// Represents the column <c>tb_crivacuta</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>Decimal</c>.</para>
			///</summary>
			public const string tb_crivacuta = "tb_crivacuta";
			
			///<summary>
			/// Represents the column <c>tb_intraper</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Length : <c>1</c>.</para>
			///<para>Data type : <c>Varchar</c>.</para>
			///</summary>
			public const string tb_intraper = "tb_intraper";
			
			///<summary>
			/// Represents the column <c>tb_intraperacq</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Length : <c>1</c>.</para>
			///<para>Data type : <c>Varchar</c>.</para>
			///</summary>
			public const string tb_intraperacq = "tb_intraperacq";
			
			///<summary>
			/// Represents the column <c>tb_azcodpcon</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Length : <c>12</c>.</para>
			///<para>Data type : <c>Varchar</c>.</para>
			///</summary>
			public const string tb_azcodpcon = "tb_azcodpcon";
			
			///<summary>
			/// Represents the column <c>tb_azcodanag</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>Int</c>.</para>
			///</summary>
			public const string tb_azcodanag = "tb_azcodanag";
			
			///<summary>
			/// Represents the column <c>tb_azgestscad</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Length : <c>1</c>.</para>
			///<para>Data type : <c>Varchar</c>.</para>
			///</summary>
			public const string tb_azgestscad = "tb_azgestscad";
			
			///<summary>
			/// Represents the column <c>tb_azcodstud</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>SmallInt</c>.</para>
			///</summary>
			public const string tb_azcodstud = "tb_azcodstud";
			
			///<summary>
			/// Represents the column <c>tb_azcodgrua</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>SmallInt</c>.</para>
			///</summary>
			public const string tb_azcodgrua = "tb_azcodgrua";
			
			///<summary>
			/// Represents the column <c>tb_azstato</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Length : <c>3</c>.</para>
			///<para>Data type : <c>Varchar</c>.</para>
			///</summary>
			public const string tb_azstato = "tb_azstato";
			
			///<summary>
			/// Represents the column <c>tb_azpersfg</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Length : <c>1</c>.</para>
			///<para>Data type : <c>Varchar</c>.</para>
			///</summary>
			public const string tb_azpersfg = "tb_azpersfg";
			
			///<summary>
			/// Represents the column <c>tb_azprofes</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Length : <c>1</c>.</para>
			///<para>Data type : <c>Varchar</c>.</para>
			///</summary>
			public const string tb_azprofes = "tb_azprofes";
			
			///<summary>
			/// Represents the column <c>tb_azcondom</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Length : <c>1</c>.</para>
			///<para>Data type : <c>Varchar</c>.</para>
			///</summary>
			public const string tb_azcondom = "tb_azcondom";
			
			///<summary>
			/// Represents the column <c>tb_azcodcomu</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Length : <c>5</c>.</para>
			///<para>Data type : <c>Varchar</c>.</para>
			///</summary>
			public const string tb_azcodcomu = "tb_azcodcomu";
			
			///<summary>
			/// Represents the column <c>tb_uldestcorr</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>Int</c>.</para>
			///</summary>
			public const string tb_uldestcorr = "tb_uldestcorr";
			
			///<summary>
			/// Represents the column <c>tb_uldestsedel</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>Int</c>.</para>
			///</summary>
			public const string tb_uldestsedel = "tb_uldestsedel";
			
			///<summary>
			/// Represents the column <c>tb_uldestdomf</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>Int</c>.</para>
			///</summary>
			public const string tb_uldestdomf = "tb_uldestdomf";
			
			///<summary>
			/// Represents the column <c>tb_uldestresan</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>Int</c>.</para>
			///</summary>
			public const string tb_uldestresan = "tb_uldestresan";
			
			///<summary>
			/// Represents the column <c>tb_azsiglaric</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Length : <c>20</c>.</para>
			///<para>Data type : <c>Varchar</c>.</para>
			///</summary>
			public const string tb_azsiglaric = "tb_azsiglaric";
			
			///<summary>
			/// Represents the column <c>tb_azcognome</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Length : <c>30</c>.</para>
			///<para>Data type : <c>Varchar</c>.</para>
			///</summary>
			public const string tb_azcognome = "tb_azcognome";
			
			///<summary>
			/// Represents the column <c>tb_aznome</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Length : <c>30</c>.</para>
			///<para>Data type : <c>Varchar</c>.</para>
			///</summary>
			public const string tb_aznome = "tb_aznome";
			
			///<summary>
			/// Represents the column <c>tb_azcodcomn</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Length : <c>5</c>.</para>
			///<para>Data type : <c>Varchar</c>.</para>
			///</summary>
			public const string tb_azcodcomn = "tb_azcodcomn";
			
			///<summary>
			/// Represents the column <c>tb_aznazion1</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Length : <c>3</c>.</para>
			///<para>Data type : <c>Varchar</c>.</para>
			///</summary>
			public const string tb_aznazion1 = "tb_aznazion1";
			
			///<summary>
			/// Represents the column <c>tb_aznazion2</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Length : <c>3</c>.</para>
			///<para>Data type : <c>Varchar</c>.</para>
			///</summary>
			public const string tb_aznazion2 = "tb_aznazion2";
			
			///<summary>
			/// Represents the column <c>tb_aztelef</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Length : <c>18</c>.</para>
			///<para>Data type : <c>Varchar</c>.</para>
			///</summary>
			public const string tb_aztelef = "tb_aztelef";
			
			///<summary>
			/// Represents the column <c>tb_azfaxtlx</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Length : <c>18</c>.</para>
			///<para>Data type : <c>Varchar</c>.</para>
			///</summary>
			public const string tb_azfaxtlx = "tb_azfaxtlx";
			
			///<summary>
			/// Represents the column <c>tb_azemail</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Length : <c>50</c>.</para>
			///<para>Data type : <c>Varchar</c>.</para>
			///</summary>
			public const string tb_azemail = "tb_azemail";
			
			///<summary>
			/// Represents the column <c>tb_azwebsite</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Length : <c>50</c>.</para>
			///<para>Data type : <c>Varchar</c>.</para>
			///</summary>
			public const string tb_azwebsite = "tb_azwebsite";
			
			///<summary>
			/// Represents the column <c>tb_azusaem</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Length : <c>1</c>.</para>
			///<para>Data type : <c>Varchar</c>.</para>
			///</summary>
			public const string tb_azusaem = "tb_azusaem";
			
			///<summary>
			/// Represents the column <c>tb_azopnome</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Length : <c>20</c>.</para>
			///<para>Data type : <c>Varchar</c>.</para>
			///</summary>
			public const string tb_azopnome = "tb_azopnome";
			
			///<summary>
			/// Represents the column <c>tb_azwebuid</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Length : <c>20</c>.</para>
			///<para>Data type : <c>Varchar</c>.</para>
			///</summary>
			public const string tb_azwebuid = "tb_azwebuid";
			
			///<summary>
			/// Represents the column <c>tb_azwebpwd</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Length : <c>20</c>.</para>
			///<para>Data type : <c>Varchar</c>.</para>
			///</summary>
			public const string tb_azwebpwd = "tb_azwebpwd";
			
			///<summary>
			/// Represents the column <c>tb_azstanasc</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Length : <c>3</c>.</para>
			///<para>Data type : <c>Varchar</c>.</para>
			///</summary>
			public const string tb_azstanasc = "tb_azstanasc";
			
			///<summary>
			/// Represents the column <c>tb_azcodfisest</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Length : <c>25</c>.</para>
			///<para>Data type : <c>Varchar</c>.</para>
			///</summary>
			public const string tb_azcodfisest = "tb_azcodfisest";
			
			///<summary>
			/// Represents the column <c>tb_azcell</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Length : <c>18</c>.</para>
			///<para>Data type : <c>Varchar</c>.</para>
			///</summary>
			public const string tb_azcell = "tb_azcell";
			
			///<summary>
			/// Represents the column <c>tb_aztitolo</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Length : <c>8</c>.</para>
			///<para>Data type : <c>Varchar</c>.</para>
			///</summary>
			public const string tb_aztitolo = "tb_aztitolo";
			
			///<summary>
			/// Represents the column <c>tb_azultagg</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>DateTime</c>.</para>
			///</summary>
			public const string tb_azultagg = "tb_azultagg";
			
			///<summary>
			/// Represents the column <c>tb_azcoddpr</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Length : <c>12</c>.</para>
			///<para>Data type : <c>Varchar</c>.</para>
			///</summary>
			public const string tb_azcoddpr = "tb_azcoddpr";
			
			///<summary>
			/// Represents the column <c>tb_azsolo740</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Length : <c>1</c>.</para>
			///<para>Data type : <c>Varchar</c>.</para>
			///</summary>
			public const string tb_azsolo740 = "tb_azsolo740";
			
			///<summary>
			/// Represents the column <c>tb_azstatofed</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Length : <c>30</c>.</para>
			///<para>Data type : <c>Varchar</c>.</para>
			///</summary>
			public const string tb_azstatofed = "tb_azstatofed";
			
			///<summary>
			/// Represents the column <c>tb_pgullg</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>Int</c>.</para>
			///</summary>
			public const string tb_pgullg = "tb_pgullg";
			
			///<summary>
			/// Represents the column <c>tb_azdoppes</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Length : <c>1</c>.</para>
			///<para>Data type : <c>Varchar</c>.</para>
			///</summary>
			public const string tb_azdoppes = "tb_azdoppes";
			
			///<summary>
			/// Represents the column <c>tb_escompp</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>SmallInt</c>.</para>
			///</summary>
			public const string tb_escompp = "tb_escompp";
			
			///<summary>
			/// Represents the column <c>tb_dtullgp</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>DateTime</c>.</para>
			///</summary>
			public const string tb_dtullgp = "tb_dtullgp";
			
			///<summary>
			/// Represents the column <c>tb_rgullgp</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>Int</c>.</para>
			///</summary>
			public const string tb_rgullgp = "tb_rgullgp";
			
			///<summary>
			/// Represents the column <c>tb_riullgp</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>Int</c>.</para>
			///</summary>
			public const string tb_riullgp = "tb_riullgp";
			
			///<summary>
			/// Represents the column <c>tb_prdalgp</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>Decimal</c>.</para>
			///</summary>
			public const string tb_prdalgp = "tb_prdalgp";
			
			///<summary>
			/// Represents the column <c>tb_pravlgp</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>Decimal</c>.</para>
			///</summary>
			public const string tb_pravlgp = "tb_pravlgp";
			
			///<summary>
			/// Represents the column <c>tb_pgullgp</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>Int</c>.</para>
			///</summary>
			public const string tb_pgullgp = "tb_pgullgp";
			
			///<summary>
			/// Represents the column <c>tb_azsoggresi</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Length : <c>1</c>.</para>
			///<para>Data type : <c>Varchar</c>.</para>
			///</summary>
			public const string tb_azsoggresi = "tb_azsoggresi";
			
			///<summary>
			/// Represents the column <c>tb_azomocodice</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Length : <c>1</c>.</para>
			///<para>Data type : <c>Varchar</c>.</para>
			///</summary>
			public const string tb_azomocodice = "tb_azomocodice";
			
			///<summary>
			/// Represents the column <c>tb_azestcodiso</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Length : <c>3</c>.</para>
			///<para>Data type : <c>Varchar</c>.</para>
			///</summary>
			public const string tb_azestcodiso = "tb_azestcodiso";
			
			///<summary>
			/// Represents the column <c>tb_azestpariva</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Length : <c>12</c>.</para>
			///<para>Data type : <c>Varchar</c>.</para>
			///</summary>
			public const string tb_azestpariva = "tb_azestpariva";
			
			///<summary>
			/// Represents the column <c>tb_azcodrtac</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>SmallInt</c>.</para>
			///</summary>
			public const string tb_azcodrtac = "tb_azcodrtac";
			
			///<summary>
			/// Represents the column <c>tb_aznrtipo</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Length : <c>1</c>.</para>
			///<para>Data type : <c>Varchar</c>.</para>
			///</summary>
			public const string tb_aznrtipo = "tb_aznrtipo";
			
			///<summary>
			/// Represents the column <c>tb_aznranid</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>Int</c>.</para>
			///</summary>
			public const string tb_aznranid = "tb_aznranid";
			
			///<summary>
			/// Represents the column <c>tb_aznranrf</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>Int</c>.</para>
			///</summary>
			public const string tb_aznranrf = "tb_aznranrf";
			
			///<summary>
			/// Represents the column <c>tb_codstatos</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>SmallInt</c>.</para>
			///</summary>
			public const string tb_codstatos = "tb_codstatos";
			
			///<summary>
			/// Represents the column <c>tb_azesconc</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Length : <c>1</c>.</para>
			///<para>Data type : <c>Varchar</c>.</para>
			///</summary>
			public const string tb_azesconc = "tb_azesconc";
			
			///<summary>
			/// Represents the column <c>tb_datascad</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>DateTime</c>.</para>
			///</summary>
			public const string tb_datascad = "tb_datascad";
			
			///<summary>
			/// Represents the column <c>tb_siglasoc</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Length : <c>15</c>.</para>
			///<para>Data type : <c>Varchar</c>.</para>
			///</summary>
			public const string tb_siglasoc = "tb_siglasoc";
			
			///<summary>
			/// Represents the column <c>tb_azcodabi</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>Int</c>.</para>
			///</summary>
			public const string tb_azcodabi = "tb_azcodabi";
			
			///<summary>
			/// Represents the column <c>tb_azcodcab</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>Int</c>.</para>
			///</summary>
			public const string tb_azcodcab = "tb_azcodcab";
			
			///<summary>
			/// Represents the column <c>tb_azrifriba</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Length : <c>12</c>.</para>
			///<para>Data type : <c>Varchar</c>.</para>
			///</summary>
			public const string tb_azrifriba = "tb_azrifriba";
			
			///<summary>
			/// Represents the column <c>tb_azcodcc</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Length : <c>12</c>.</para>
			///<para>Data type : <c>Varchar</c>.</para>
			///</summary>
			public const string tb_azcodcc = "tb_azcodcc";
			
			///<summary>
			/// Represents the column <c>tb_azcodcaf</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>SmallInt</c>.</para>
			///</summary>
			public const string tb_azcodcaf = "tb_azcodcaf";
			
			///<summary>
			/// Represents the column <c>tb_azdichuni</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Length : <c>1</c>.</para>
			///<para>Data type : <c>Varchar</c>.</para>
			///</summary>
			public const string tb_azdichuni = "tb_azdichuni";
			
			///<summary>
			/// Represents the column <c>tb_flriccf</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Length : <c>1</c>.</para>
			///<para>Data type : <c>Varchar</c>.</para>
			///</summary>
			public const string tb_flriccf = "tb_flriccf";
			
			///<summary>
			/// Represents the column <c>tb_capdelco</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>Decimal</c>.</para>
			///</summary>
			public const string tb_capdelco = "tb_capdelco";
			
			///<summary>
			/// Represents the column <c>tb_capsotco</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>Decimal</c>.</para>
			///</summary>
			public const string tb_capsotco = "tb_capsotco";
			
			///<summary>
			/// Represents the column <c>tb_capverco</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>Decimal</c>.</para>
			///</summary>
			public const string tb_capverco = "tb_capverco";
			
			///<summary>
			/// Represents the column <c>tb_capvalaz</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>Decimal</c>.</para>
			///</summary>
			public const string tb_capvalaz = "tb_capvalaz";
			
			///<summary>
			/// Represents the column <c>tb_capnumaz</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>Float</c>.</para>
			///</summary>
			public const string tb_capnumaz = "tb_capnumaz";
			
			///<summary>
			/// Represents the column <c>tb_dtulvcs</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>DateTime</c>.</para>
			///</summary>
			public const string tb_dtulvcs = "tb_dtulvcs";
			
			///<summary>
			/// Represents the column <c>tb_dtulvat</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>DateTime</c>.</para>
			///</summary>
			public const string tb_dtulvat = "tb_dtulvat";
			
			///<summary>
			/// Represents the column <c>tb_dtulvng</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>DateTime</c>.</para>
			///</summary>
			public const string tb_dtulvng = "tb_dtulvng";
			
			///<summary>
			/// Represents the column <c>tb_dtulliqtri</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>DateTime</c>.</para>
			///</summary>
			public const string tb_dtulliqtri = "tb_dtulliqtri";
			
			///<summary>
			/// Represents the column <c>tb_dtulcalamm</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>DateTime</c>.</para>
			///</summary>
			public const string tb_dtulcalamm = "tb_dtulcalamm";
			
			///<summary>
			/// Represents the column <c>tb_dtulcontce</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>DateTime</c>.</para>
			///</summary>
			public const string tb_dtulcontce = "tb_dtulcontce";
			
			///<summary>
			/// Represents the column <c>tb_dtulregce</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>DateTime</c>.</para>
			///</summary>
			public const string tb_dtulregce = "tb_dtulregce";
			
			///<summary>
			/// Represents the column <c>tb_pgulregce</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///<para>Data type : <c>Int</c>.</para>
			///</summary>
			public const string tb_pgulregce = "tb_pgulregce";
		}
		
		///<summary>
		/// Represents the columns of the <c>ANAGRAFICA AZIENDALE (NT)</c> table.<br/>
		/// The field names of the columns that may have been modified through normalization are summarized under this struct.
		/// </summary>
		public struct ColumnsFix
		{
			///<summary>
			/// Represents the normalized name of the column <c>tb_dtulliq</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///</summary>
			public const string tb_dtulliq_Str = "tb_dtulliq_Str";
			
			///<summary>
			/// Represents the normalized name of the column <c>tb_dtullg</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///</summary>
			public const string tb_dtullg_Str = "tb_dtullg_Str";
			
			///<summary>
			/// Represents the normalized name of the column <c>tb_dtulel</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///</summary>
			public const string tb_dtulel_Str = "tb_dtulel_Str";
			
			///<summary>
			/// Represents the normalized name of the column <c>tb_dtulgm</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///</summary>
			public const string tb_dtulgm_Str = "tb_dtulgm_Str";
			
			///<summary>
			/// Represents the normalized name of the column <c>tb_dtulap</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///</summary>
			public const string tb_dtulap_Str = "tb_dtulap_Str";
			
			///<summary>
			/// Represents the normalized name of the column <c>tb_dtulst</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///</summary>
			public const string tb_dtulst_Str = "tb_dtulst_Str";
			
			///<summary>
			/// Represents the normalized name of the column <c>tb_dtatsw</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///</summary>
			public const string tb_dtatsw_Str = "tb_dtatsw_Str";
			
			///<summary>
			/// Represents the normalized name of the column <c>tb_dtavsw</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///</summary>
			public const string tb_dtavsw_Str = "tb_dtavsw_Str";
			
			///<summary>
			/// Represents the normalized name of the column <c>tb_dtulrv</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///</summary>
			public const string tb_dtulrv_Str = "tb_dtulrv_Str";
			
			///<summary>
			/// Represents the normalized name of the column <c>tb_dtulsv</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///</summary>
			public const string tb_dtulsv_Str = "tb_dtulsv_Str";
			
			///<summary>
			/// Represents the normalized name of the column <c>tb_dtulrci</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///</summary>
			public const string tb_dtulrci_Str = "tb_dtulrci_Str";
			
			///<summary>
			/// Represents the normalized name of the column <c>tb_dtulrcv</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///</summary>
			public const string tb_dtulrcv_Str = "tb_dtulrcv_Str";
			
			///<summary>
			/// Represents the normalized name of the column <c>tb_dtulaca</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///</summary>
			public const string tb_dtulaca_Str = "tb_dtulaca_Str";
			
			///<summary>
			/// Represents the normalized name of the column <c>tb_datnasc</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///</summary>
			public const string tb_datnasc_Str = "tb_datnasc_Str";
			
			///<summary>
			/// Represents the normalized name of the column <c>tb_dtulppj</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///</summary>
			public const string tb_dtulppj_Str = "tb_dtulppj_Str";
			
			///<summary>
			/// Represents the normalized name of the column <c>tb_dtulmrp</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///</summary>
			public const string tb_dtulmrp_Str = "tb_dtulmrp_Str";
			
			///<summary>
			/// Represents the normalized name of the column <c>tb_dtulplaf</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///</summary>
			public const string tb_dtulplaf_Str = "tb_dtulplaf_Str";
			
			///<summary>
			/// Represents the normalized name of the column <c>tb_dtulplaf2</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///</summary>
			public const string tb_dtulplaf2_Str = "tb_dtulplaf2_Str";
			
			///<summary>
			/// Represents the normalized name of the column <c>tb_dtulplaf3</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///</summary>
			public const string tb_dtulplaf3_Str = "tb_dtulplaf3_Str";
			
			///<summary>
			/// Represents the normalized name of the column <c>tb_azultagg</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///</summary>
			public const string tb_azultagg_Str = "tb_azultagg_Str";
			
			///<summary>
			/// Represents the normalized name of the column <c>tb_dtullgp</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///</summary>
			public const string tb_dtullgp_Str = "tb_dtullgp_Str";
			
			///<summary>
			/// Represents the normalized name of the column <c>tb_datascad</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///</summary>
			public const string tb_datascad_Str = "tb_datascad_Str";
			
			///<summary>
			/// Represents the normalized name of the column <c>tb_dtulvcs</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///</summary>
			public const string tb_dtulvcs_Str = "tb_dtulvcs_Str";
			
			///<summary>
			/// Represents the normalized name of the column <c>tb_dtulvat</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///</summary>
			public const string tb_dtulvat_Str = "tb_dtulvat_Str";
			
			///<summary>
			/// Represents the normalized name of the column <c>tb_dtulvng</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///</summary>
			public const string tb_dtulvng_Str = "tb_dtulvng_Str";
			
			///<summary>
			/// Represents the normalized name of the column <c>tb_dtulliqtri</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///</summary>
			public const string tb_dtulliqtri_Str = "tb_dtulliqtri_Str";
			
			///<summary>
			/// Represents the normalized name of the column <c>tb_dtulcalamm</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///</summary>
			public const string tb_dtulcalamm_Str = "tb_dtulcalamm_Str";
			
			///<summary>
			/// Represents the normalized name of the column <c>tb_dtulcontce</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///</summary>
			public const string tb_dtulcontce_Str = "tb_dtulcontce_Str";
			
			///<summary>
			/// Represents the normalized name of the column <c>tb_dtulregce</c> of the table <c>ANAGRAFICA AZIENDALE (NT)</c>.
			///</summary>
			public const string tb_dtulregce_Str = "tb_dtulregce_Str";
		}
		#endregion
	}
}
