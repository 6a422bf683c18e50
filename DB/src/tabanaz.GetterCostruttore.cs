/*
 * Adds to tabanaz its read-only NN_ properties, an IsNew flag and the parameterless constructor
 * that gives every backing field a default. Each NN_ getter converts a stored field to a
 * non-nullable DateTime or int. When the conversion throws, it returns a fixed fallback instead of
 * propagating the error. The constructor's date defaults are the same 1 January 1900 that the date
 * getters use as their fallback.
 */
using System;

namespace DB
{
	/// <summary>
	/// @Name: Tabella azienda.<br></br>
	/// @Description: Tabella azienda.<br></br>
	/// @Package: 40 - Tabelle speciali<br></br>
	/// </summary>	
	public partial class tabanaz : EntityGeneric
	{
		#region Getter / Setter

		/// <summary>
		/// Converts the stored value with Convert.ToDateTime; any exception is caught and replaced
		/// by the fallback, so callers never see a conversion error.
		/// </summary>
		public System.DateTime NN_tb_dtulvng
		{
			get
			{
				try
				{
					return Convert.ToDateTime(_tb_dtulvng);
				}
				catch
				{
					// Fallback of 1 January 1900, matching the date the constructor assigns to the
					// backing field.
					return new DateTime(1900,1,1);
				}
			}
		}
		/// <summary>
		/// Same convert-or-fallback pattern as NN_tb_dtulvng, applied to its own backing field.
		/// </summary>
		public System.DateTime NN_tb_dtulliqtri
		{
			get
			{
				try
				{
					return Convert.ToDateTime(_tb_dtulliqtri);
				}
				catch
				{
					return new DateTime(1900,1,1);
				}
			}
		}
		public System.DateTime NN_tb_dtulcalamm
		{
			get
			{
				try
				{
					return Convert.ToDateTime(_tb_dtulcalamm);
				}
				catch
				{
					return new DateTime(1900,1,1);
				}
			}
		}
		public System.DateTime NN_tb_dtulcontce
		{
			get
			{
				try
				{
					return Convert.ToDateTime(_tb_dtulcontce);
				}
				catch
				{
					return new DateTime(1900,1,1);
				}
			}
		}
		public System.DateTime NN_tb_dtulregce
		{
			get
			{
				try
				{
					return Convert.ToDateTime(_tb_dtulregce);
				}
				catch
				{
					return new DateTime(1900,1,1);
				}
			}
		}
		/// <summary>
		/// Integer counterpart of the date getters: a value Convert.ToInt32 cannot handle, such as
		/// text that is not a number or one outside the int range, yields 0 instead of an
		/// exception.
		/// </summary>
		public int NN_tb_pgulregce
		{
			get
			{
				try
				{
					return Convert.ToInt32(_tb_pgulregce);
				}
				catch
				{
					return 0;
				}
			}
		}
		/// <summary>
		/// Has a public setter, so code outside the constructor can change the flag after creation.
		/// </summary>
		public bool IsNew { get{return _IsNew;} set{_IsNew = value;}}

		#endregion

		/// <summary>
		/// Costruttore standard
		/// </summary>
		public tabanaz()
		{
			// Every object built through this constructor starts with IsNew set to true.
			_IsNew = true;
			// Numeric fields start at 0 and text fields at fixed one-letter or short codes, so a
			// new object has no unset fields before it is filled in.
			_tb_codanaz=0;
			_tb_mascli_1=0;
			_tb_mascli_2=0;
			_tb_mascli_3=0;
			_tb_mascli_4=0;
			_tb_mascli_5=0;
			_tb_mascli_6=0;
			_tb_mascli_7=0;
			_tb_mascli_8=0;
			_tb_mascli_9=0;
			_tb_mascli_10=0;
			_tb_masfor_1=0;
			_tb_masfor_2=0;
			_tb_masfor_3=0;
			_tb_masfor_4=0;
			_tb_masfor_5=0;
			_tb_masfor_6=0;
			_tb_masfor_7=0;
			_tb_masfor_8=0;
			_tb_masfor_9=0;
			_tb_masfor_10=0;
			_tb_mesech=0;
			_tb_crediva=0;
			_tb_escomp=0;
			_tb_codatt=0;
			_tb_mentri="M";
			// The text is parsed with the it-IT culture, which reads it as day/month/year; because
			// both day and month are 01, the result is 1 January 1900 either way.
			_tb_dtulliq=Convert.ToDateTime("01/01/1900" ,new System.Globalization.CultureInfo("it-IT"));
			_tb_plafond=0;
			_tb_ventil="S";
			_tb_aztmacq_1=0;
			_tb_aztmacq_2=0;
			_tb_aztmacq_3=0;
			_tb_aztmacq_4=0;
			_tb_aztmacq_5=0;
			_tb_aztmacq_6=0;
			_tb_aztmacq_7=0;
			_tb_aztmacq_8=0;
			_tb_aztmacq_9=0;
			_tb_dtullg=Convert.ToDateTime("01/01/1900" ,new System.Globalization.CultureInfo("it-IT"));
			_tb_rgullg=0;
			_tb_riullg=0;
			_tb_prdalg=0;
			_tb_pravlg=0;
			_tb_dtulel=Convert.ToDateTime("01/01/1900" ,new System.Globalization.CultureInfo("it-IT"));
			_tb_rgulel=0;
			_tb_dtulgm=Convert.ToDateTime("01/01/1900" ,new System.Globalization.CultureInfo("it-IT"));
			_tb_riulgm=0;
			_tb_prcagm=0;
			_tb_prscgm=0;
			_tb_dtulap=Convert.ToDateTime("01/01/1900" ,new System.Globalization.CultureInfo("it-IT"));
			_tb_dtulst=Convert.ToDateTime("01/01/1900" ,new System.Globalization.CultureInfo("it-IT"));
			_tb_dtatsw=Convert.ToDateTime("01/01/1900" ,new System.Globalization.CultureInfo("it-IT"));
			_tb_oratsw=0;
			_tb_dtavsw=Convert.ToDateTime("01/01/1900" ,new System.Globalization.CultureInfo("it-IT"));
			_tb_oravsw=0;
			_tb_dtulrv=Convert.ToDateTime("01/01/1900" ,new System.Globalization.CultureInfo("it-IT"));
			_tb_dtulsv=Convert.ToDateTime("01/01/1900" ,new System.Globalization.CultureInfo("it-IT"));
			_tb_recuiva=0;
			_tb_ac12iva=0;
			_tb_dtulrci=Convert.ToDateTime("01/01/1900" ,new System.Globalization.CultureInfo("it-IT"));
			_tb_dtulrcv=Convert.ToDateTime("01/01/1900" ,new System.Globalization.CultureInfo("it-IT"));
			_tb_rgulrci=0;
			_tb_rgulrcv=0;
			_tb_dtulaca=Convert.ToDateTime("01/01/1900" ,new System.Globalization.CultureInfo("it-IT"));
			_tb_datnasc=Convert.ToDateTime("01/01/1900" ,new System.Globalization.CultureInfo("it-IT"));
			_tb_sesso="S";
			_tb_perfis="N";
			_tb_natura=0;
			_tb_subcdat=0;
			_tb_plafond2=0;
			_tb_plafond3=0;
			_tb_dtulplaf=Convert.ToDateTime("01/01/1900" ,new System.Globalization.CultureInfo("it-IT"));
			_tb_dtulplaf2=Convert.ToDateTime("01/01/1900" ,new System.Globalization.CultureInfo("it-IT"));
			_tb_dtulplaf3=Convert.ToDateTime("01/01/1900" ,new System.Globalization.CultureInfo("it-IT"));
			// A single space rather than an empty string is the default here.
			_tb_codattx=" ";
			_tb_multatt="N";
			_tb_regautotr="N";
			_tb_crivacomp=0;
			_tb_crivacut=0;
			_tb_crivacompa=0;
			_tb_crivacuta=0;
			_tb_intraper="M";
			_tb_intraperacq="M";
			// This is the only multi-letter text default assigned in the constructor.
			_tb_azcodpcon="BASE";
			_tb_azcodanag=0;
			_tb_azgestscad="S";
			_tb_azcodstud=0;
			_tb_azcodgrua=0;
			_tb_azpersfg="F";
			_tb_azprofes="N";
			_tb_azcondom="N";
			_tb_uldestcorr=0;
			_tb_uldestsedel=0;
			_tb_uldestdomf=0;
			_tb_uldestresan=0;
			_tb_azusaem="N";
			_tb_azsolo740="N";
			_tb_pgullg=0;
			_tb_azdoppes="N";
			_tb_escompp=0;
			_tb_dtullgp=Convert.ToDateTime("01/01/1900" ,new System.Globalization.CultureInfo("it-IT"));
			_tb_rgullgp=0;
			_tb_riullgp=0;
			_tb_prdalgp=0;
			_tb_pravlgp=0;
			_tb_pgullgp=0;
			_tb_azsoggresi="S";
			_tb_azomocodice="N";
			_tb_azcodrtac=0;
			_tb_aznrtipo="N";
			_tb_aznranid=0;
			_tb_aznranrf=0;
			_tb_codstatos=0;
			_tb_azesconc="S";
			_tb_azcodabi=0;
			_tb_azcodcab=0;
			_tb_azcodcaf=0;
			_tb_azdichuni="N";
			_tb_flriccf="S";
			_tb_capdelco=0;
			_tb_capsotco=0;
			_tb_capverco=0;
			_tb_capvalaz=0;
			_tb_capnumaz=0;
			_tb_dtulvcs=Convert.ToDateTime("01/01/1900" ,new System.Globalization.CultureInfo("it-IT"));
			_tb_dtulvat=Convert.ToDateTime("01/01/1900" ,new System.Globalization.CultureInfo("it-IT"));
			// These six fields are the ones read by the NN_ getters, so a new object returns 1
			// January 1900 from each NN_ date getter and 0 from NN_tb_pgulregce.
			_tb_dtulvng=Convert.ToDateTime("01/01/1900" ,new System.Globalization.CultureInfo("it-IT"));
			_tb_dtulliqtri=Convert.ToDateTime("01/01/1900" ,new System.Globalization.CultureInfo("it-IT"));
			_tb_dtulcalamm=Convert.ToDateTime("01/01/1900" ,new System.Globalization.CultureInfo("it-IT"));
			_tb_dtulcontce=Convert.ToDateTime("01/01/1900" ,new System.Globalization.CultureInfo("it-IT"));
			_tb_dtulregce=Convert.ToDateTime("01/01/1900" ,new System.Globalization.CultureInfo("it-IT"));
			_tb_pgulregce=0;
		}
	}
}
