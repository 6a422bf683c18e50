using System;
using System.Data;
using System.Data.SqlClient;
using System.Globalization;
using System.Reflection;
using System.Linq;
using System.Collections.Generic;
using Utility;
namespace DB
{
///<summary>
///Definisce la entità  AS_Lotti_Testata
///<para>Estremi della tabella : [dbo] - AS_Lotti_Testata</para>
///</summary>
public   class  AS_Lotti_Testata : EntityGeneric
{

	///<summary>
	///Definisce la colonna <c>Codice</c> di tipo <c>int identity</c> che accetta valori nulli.
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[Codice]</para>
	///<para>Contenuto della colonna :  </para>
	///</summary>
    private  int?  _Codice;

	///<summary>
	///Definisce la colonna <c>CodiceDitta</c> di tipo <c>nvarchar(15)</c> che accetta valori nulli.
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[CodiceDitta]</para>
	///<para>Contenuto della colonna :  </para>
	///</summary>
    private  string  _CodiceDitta;

	///<summary>
	///Definisce la colonna <c>CodDescrittivo</c> di tipo <c>nvarchar(100)</c> che accetta valori nulli.
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[CodDescrittivo]</para>
	///<para>Contenuto della colonna :  </para>
	///</summary>
    private  string  _CodDescrittivo;

	///<summary>
	///Definisce la colonna <c>TipoDocumento</c> di tipo <c>int</c> che accetta valori nulli.
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[TipoDocumento]</para>
	///<para>Contenuto della colonna :  </para>
	///</summary>
    private  int?  _TipoDocumento;

	///<summary>
	///Definisce la colonna <c>ClasseRaggruppamento</c> di tipo <c>nvarchar(15)</c> che accetta valori nulli.
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[ClasseRaggruppamento]</para>
	///<para>Contenuto della colonna :  </para>
	///</summary>
    private  string  _ClasseRaggruppamento;

	///<summary>
	///Definisce la colonna <c>Stato</c> di tipo <c>nvarchar(1)</c> che accetta valori nulli.
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[Stato]</para>
	///<para>Contenuto della colonna : 'A'  </para>
	///</summary>
    private  string  _Stato;

	///<summary>
	///Definisce la colonna <c>DataCreazione</c> di tipo <c>datetime</c> che accetta valori nulli.
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[DataCreazione]</para>
	///<para>Contenuto della colonna :  </para>
	///</summary>
    private  DateTime?  _DataCreazione;

	///<summary>
	///Definisce la colonna <c>DataChiusura</c> di tipo <c>datetime</c> che accetta valori nulli.
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[DataChiusura]</para>
	///<para>Contenuto della colonna :  </para>
	///</summary>
    private  DateTime?  _DataChiusura;

	///<summary>
	///Definisce la colonna <c>DataFirma</c> di tipo <c>datetime</c> che accetta valori nulli.
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[DataFirma]</para>
	///<para>Contenuto della colonna :  </para>
	///</summary>
    private  DateTime?  _DataFirma;

	///<summary>
	///Definisce la colonna <c>InizioProgressivo</c> di tipo <c>int</c> che accetta valori nulli.
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[InizioProgressivo]</para>
	///<para>Contenuto della colonna :  </para>
	///</summary>
    private  int?  _InizioProgressivo;

	///<summary>
	///Definisce la colonna <c>FineProgressivo</c> di tipo <c>int</c> che accetta valori nulli.
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[FineProgressivo]</para>
	///<para>Contenuto della colonna :  </para>
	///</summary>
    private  int?  _FineProgressivo;

	///<summary>
	///Definisce la colonna <c>InizioProgressivoData</c> di tipo <c>datetime</c> che accetta valori nulli.
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[InizioProgressivoData]</para>
	///<para>Contenuto della colonna :  </para>
	///</summary>
    private  DateTime?  _InizioProgressivoData;

	///<summary>
	///Definisce la colonna <c>FineProgressivoData</c> di tipo <c>datetime</c> che accetta valori nulli.
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[FineProgressivoData]</para>
	///<para>Contenuto della colonna :  </para>
	///</summary>
    private  DateTime?  _FineProgressivoData;

	///<summary>
	///Definisce la colonna <c>ValoreCampoRottura</c> di tipo <c>nvarchar(255)</c> che accetta valori nulli.
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[ValoreCampoRottura]</para>
	///<para>Contenuto della colonna :  </para>
	///</summary>
    private  string  _ValoreCampoRottura;

	///<summary>
	///Definisce la colonna <c>CodSupportoArchiviazioneMassa</c> di tipo <c>nvarchar(30)</c> che accetta valori nulli.
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[CodSupportoArchiviazioneMassa]</para>
	///<para>Contenuto della colonna :  </para>
	///</summary>
    private  string  _CodSupportoArchiviazioneMassa;

	///<summary>
	///Definisce la colonna <c>Note</c> di tipo <c>nvarchar(1000)</c> che accetta valori nulli.
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[Note]</para>
	///<para>Contenuto della colonna :  </para>
	///</summary>
    private  string  _Note;

	///<summary>
	///Definisce la colonna <c>ValoreCampoRottura2</c> di tipo <c>nvarchar(255)</c> che accetta valori nulli.
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[ValoreCampoRottura2]</para>
	///<para>Contenuto della colonna :  </para>
	///</summary>
    private  string  _ValoreCampoRottura2;

	///<summary>
	///Definisce la colonna <c>SaltaControlliProgrConAltriLotti</c> di tipo <c>nvarchar(1)</c> che accetta valori nulli.
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[SaltaControlliProgrConAltriLotti]</para>
	///<para>Contenuto della colonna : 'N'  </para>
	///</summary>
    private  string  _SaltaControlliProgrConAltriLotti;

	///<summary>
	///Definisce la colonna <c>NomeXmlPerInvioASolrilin</c> di tipo <c>nvarchar(255)</c> che accetta valori nulli.
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[NomeXmlPerInvioASolrilin]</para>
	///<para>Contenuto della colonna :  </para>
	///</summary>
    private  string  _NomeXmlPerInvioASolrilin;

	///<summary>
	///Definisce la colonna <c>RespintoDaSolrilin</c> di tipo <c>nvarchar(1)</c> che accetta valori nulli.
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[RespintoDaSolrilin]</para>
	///<para>Contenuto della colonna :  </para>
	///</summary>
    private  string  _RespintoDaSolrilin;

	///<summary>
	///Definisce la colonna <c>AnnoImpostaImprontaInf</c> di tipo <c>smallint</c> che accetta valori nulli.
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[AnnoImpostaImprontaInf]</para>
	///<para>Contenuto della colonna :  </para>
	///</summary>
    private  short?  _AnnoImpostaImprontaInf;

	///<summary>
	///Definisce la colonna <c>CodiceAnagraficaDittaImprontaInf</c> di tipo <c>nvarchar(20)</c> che accetta valori nulli.
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[CodiceAnagraficaDittaImprontaInf]</para>
	///<para>Contenuto della colonna :  </para>
	///</summary>
    private  string  _CodiceAnagraficaDittaImprontaInf;

	///<summary>
	///Definisce la colonna <c>SaltaControlliProgrInLotto</c> di tipo <c>nvarchar(1)</c> che accetta valori nulli.
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[SaltaControlliProgrInLotto]</para>
	///<para>Contenuto della colonna :  </para>
	///</summary>
    private  string  _SaltaControlliProgrInLotto;

	///<summary>
	///Definisce la colonna <c>StatoDocEasy</c> di tipo <c>nvarchar(50)</c> che accetta valori nulli.
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[StatoDocEasy]</para>
	///<para>Contenuto della colonna :  </para>
	///</summary>
    private  string  _StatoDocEasy;

	///<summary>
	///Definisce la colonna <c>ScartiDocEasy</c> di tipo <c>nvarchar(0)</c> che accetta valori nulli.
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[ScartiDocEasy]</para>
	///<para>Contenuto della colonna :  </para>
	///</summary>
    private  string  _ScartiDocEasy;

	///<summary>
	///Definisce la colonna <c>Storicizzato</c> di tipo <c>nvarchar(1)</c> che accetta valori nulli.
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[Storicizzato]</para>
	///<para>Contenuto della colonna : 'N'  </para>
	///</summary>
    private  string  _Storicizzato;

	///<summary>
	///Definisce la colonna <c>CodiceBackup</c> di tipo <c>nvarchar(500)</c> che accetta valori nulli.
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[CodiceBackup]</para>
	///<para>Contenuto della colonna :  </para>
	///</summary>
    private  string  _CodiceBackup;

	///<summary>
	///Definisce la colonna <c>PDV_Codice</c> di tipo <c>nvarchar(150)</c> che accetta valori nulli.
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[PDV_Codice]</para>
	///<para>Contenuto della colonna :  </para>
	///</summary>
    private  string  _PDV_Codice;

	///<summary>
	///Definisce la colonna <c>PDV_VersioneSoftware</c> di tipo <c>nvarchar(50)</c> che accetta valori nulli.
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[PDV_VersioneSoftware]</para>
	///<para>Contenuto della colonna :  </para>
	///</summary>
    private  string  _PDV_VersioneSoftware;

	///<summary>
	///Definisce la colonna <c>PDV_ProduttoreSoftware</c> di tipo <c>nvarchar(150)</c> che accetta valori nulli.
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[PDV_ProduttoreSoftware]</para>
	///<para>Contenuto della colonna :  </para>
	///</summary>
    private  string  _PDV_ProduttoreSoftware;

	///<summary>
	///Definisce la colonna <c>PDV_DataCreazione</c> di tipo <c>datetime</c> che accetta valori nulli.
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[PDV_DataCreazione]</para>
	///<para>Contenuto della colonna :  </para>
	///</summary>
    private  DateTime?  _PDV_DataCreazione;

	///<summary>
	///Definisce la colonna <c>PDV_Stato</c> di tipo <c>nvarchar(50)</c> che accetta valori nulli.
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[PDV_Stato]</para>
	///<para>Contenuto della colonna :  </para>
	///</summary>
    private  string  _PDV_Stato;

	///<summary>
	///Definisce la colonna <c>PDV_utente</c> di tipo <c>nvarchar(500)</c> che accetta valori nulli.
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[PDV_utente]</para>
	///<para>Contenuto della colonna :  </para>
	///</summary>
    private  string  _PDV_utente;

	///<summary>
	///Definisce la colonna <c>PDV_Produttore_Nome</c> di tipo <c>nvarchar(500)</c> che accetta valori nulli.
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[PDV_Produttore_Nome]</para>
	///<para>Contenuto della colonna :  </para>
	///</summary>
    private  string  _PDV_Produttore_Nome;

	///<summary>
	///Definisce la colonna <c>PDV_Produttore_CodFiscale</c> di tipo <c>nvarchar(16)</c> che accetta valori nulli.
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[PDV_Produttore_CodFiscale]</para>
	///<para>Contenuto della colonna :  </para>
	///</summary>
    private  string  _PDV_Produttore_CodFiscale;

	///<summary>
	///Definisce la colonna <c>PDV_Destinatario_Nome</c> di tipo <c>nvarchar(500)</c> che accetta valori nulli.
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[PDV_Destinatario_Nome]</para>
	///<para>Contenuto della colonna :  </para>
	///</summary>
    private  string  _PDV_Destinatario_Nome;

	///<summary>
	///Definisce la colonna <c>PDV_Destinatario_CodFiscale</c> di tipo <c>nvarchar(16)</c> che accetta valori nulli.
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[PDV_Destinatario_CodFiscale]</para>
	///<para>Contenuto della colonna :  </para>
	///</summary>
    private  string  _PDV_Destinatario_CodFiscale;

	///<summary>
	///Definisce la colonna <c>PDA_Codice</c> di tipo <c>nvarchar(150)</c> che accetta valori nulli.
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[PDA_Codice]</para>
	///<para>Contenuto della colonna :  </para>
	///</summary>
    private  string  _PDA_Codice;

	///<summary>
	///Definisce la colonna <c>PDA_VersioneSoftware</c> di tipo <c>nvarchar(50)</c> che accetta valori nulli.
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[PDA_VersioneSoftware]</para>
	///<para>Contenuto della colonna :  </para>
	///</summary>
    private  string  _PDA_VersioneSoftware;

	///<summary>
	///Definisce la colonna <c>PDA_ProduttoreSoftware</c> di tipo <c>nvarchar(150)</c> che accetta valori nulli.
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[PDA_ProduttoreSoftware]</para>
	///<para>Contenuto della colonna :  </para>
	///</summary>
    private  string  _PDA_ProduttoreSoftware;

	///<summary>
	///Definisce la colonna <c>PDA_DataCreazione</c> di tipo <c>datetime</c> che accetta valori nulli.
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[PDA_DataCreazione]</para>
	///<para>Contenuto della colonna :  </para>
	///</summary>
    private  DateTime?  _PDA_DataCreazione;

	///<summary>
	///Definisce la colonna <c>PDA_Stato</c> di tipo <c>nvarchar(50)</c> che accetta valori nulli.
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[PDA_Stato]</para>
	///<para>Contenuto della colonna :  </para>
	///</summary>
    private  string  _PDA_Stato;

	///<summary>
	///Definisce la colonna <c>PDA_utente</c> di tipo <c>nvarchar(500)</c> che accetta valori nulli.
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[PDA_utente]</para>
	///<para>Contenuto della colonna :  </para>
	///</summary>
    private  string  _PDA_utente;

	///<summary>
	///Definisce la colonna <c>PDA_ResponsabileConservazione_Nome</c> di tipo <c>nvarchar(500)</c> che accetta valori nulli.
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[PDA_ResponsabileConservazione_Nome]</para>
	///<para>Contenuto della colonna :  </para>
	///</summary>
    private  string  _PDA_ResponsabileConservazione_Nome;

	///<summary>
	///Definisce la colonna <c>PDA_PDA_ResponsabileConservazione_CodFiscale</c> di tipo <c>nvarchar(16)</c> che accetta valori nulli.
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[PDA_PDA_ResponsabileConservazione_CodFiscale]</para>
	///<para>Contenuto della colonna :  </para>
	///</summary>
    private  string  _PDA_PDA_ResponsabileConservazione_CodFiscale;

	///<summary>
	///Definisce la colonna <c>SaltaControlliFirmaValida</c> di tipo <c>nvarchar(1)</c> che accetta valori nulli.
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[SaltaControlliFirmaValida]</para>
	///<para>Contenuto della colonna :  </para>
	///</summary>
    private  string  _SaltaControlliFirmaValida;

	///<summary>
	///Definisce la colonna <c>DataUltimaVerificaIntegrita</c> di tipo <c>datetime</c> che accetta valori nulli.
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[DataUltimaVerificaIntegrita]</para>
	///<para>Contenuto della colonna :  </para>
	///</summary>
    private  DateTime?  _DataUltimaVerificaIntegrita;

	///<summary>
	///Definisce la colonna <c>DataUltimaModifica</c> di tipo <c>datetime</c> che accetta valori nulli.
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[DataUltimaModifica]</para>
	///<para>Contenuto della colonna :  </para>
	///</summary>
    private  DateTime?  _DataUltimaModifica;

	///<summary>
	///Definisce la colonna <c>ID_LavorazioneFenberia</c> di tipo <c>int</c> che accetta valori nulli.
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[ID_LavorazioneFenberia]</para>
	///<para>Contenuto della colonna :  </para>
	///</summary>
    private  int?  _ID_LavorazioneFenberia;

	///<summary>
	///Definisce la colonna <c>StatoFenberia</c> di tipo <c>nvarchar(50)</c> che accetta valori nulli.
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[StatoFenberia]</para>
	///<para>Contenuto della colonna :  </para>
	///</summary>
    private  string  _StatoFenberia;

	///<summary>
	///Definisce la colonna <c>RdVFenberia</c> di tipo <c>text</c> che accetta valori nulli.
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[RdVFenberia]</para>
	///<para>Contenuto della colonna :  </para>
	///</summary>
    private  string  _RdVFenberia;

    

	/// <summary>
	/// Colonna <c>Codice</c> di tipo <c>System.Nullable<int></c> che accetta valori nulli
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[Codice]</para>
	///<para>Contenuto della colonna :  </para>
	/// </summary>
    public  int?  Codice 
	{
        get { return _Codice; }
        set { _Codice =  value; }
    }

	/// <summary>
	/// Colonna <c>CodiceDitta</c> di tipo <c>string</c> che accetta valori nulli
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[CodiceDitta]</para>
	///<para>Contenuto della colonna :  </para>
	/// </summary>
    public  string  CodiceDitta 
	{
        get { return _CodiceDitta; }
        set { _CodiceDitta =  value; }
    }

	/// <summary>
	/// Colonna <c>CodDescrittivo</c> di tipo <c>string</c> che accetta valori nulli
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[CodDescrittivo]</para>
	///<para>Contenuto della colonna :  </para>
	/// </summary>
    public  string  CodDescrittivo 
	{
        get { return _CodDescrittivo; }
        set { _CodDescrittivo =  value; }
    }

	/// <summary>
	/// Colonna <c>TipoDocumento</c> di tipo <c>System.Nullable<int></c> che accetta valori nulli
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[TipoDocumento]</para>
	///<para>Contenuto della colonna :  </para>
	/// </summary>
    public  int?  TipoDocumento 
	{
        get { return _TipoDocumento; }
        set { _TipoDocumento =  value; }
    }

	/// <summary>
	/// Colonna <c>ClasseRaggruppamento</c> di tipo <c>string</c> che accetta valori nulli
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[ClasseRaggruppamento]</para>
	///<para>Contenuto della colonna :  </para>
	/// </summary>
    public  string  ClasseRaggruppamento 
	{
        get { return _ClasseRaggruppamento; }
        set { _ClasseRaggruppamento =  value; }
    }

	/// <summary>
	/// Colonna <c>Stato</c> di tipo <c>string</c> che accetta valori nulli
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[Stato]</para>
	///<para>Contenuto della colonna : 'A'</para>
	/// </summary>
    public  string  Stato 
	{
        get { return _Stato; }
        set { _Stato =  value; }
    }

	/// <summary>
	/// Colonna <c>DataCreazione</c> di tipo <c>System.Nullable<System.DateTime></c> che accetta valori nulli
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[DataCreazione]</para>
	///<para>Contenuto della colonna :  </para>
	/// </summary>
    public  DateTime?  DataCreazione 
	{
        get { return _DataCreazione; }
        set { _DataCreazione =  value; }
    }
    /// <summary>
    ///  Colonna <c>DataCreazione</c> di tipo <c>string</c> che accetta valori nulli
    ///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[DataCreazione]</para>
    ///<para>Contenuto della colonna :  </para>
    /// </summary>
    public  string  DataCreazione_Str 
	{
		get { return TnetConvert.ToDataString(_DataCreazione); }
		set { _DataCreazione =  TnetConvert.ToDatetimeOrNull(value); }
    }

	/// <summary>
	/// Colonna <c>DataChiusura</c> di tipo <c>System.Nullable<System.DateTime></c> che accetta valori nulli
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[DataChiusura]</para>
	///<para>Contenuto della colonna :  </para>
	/// </summary>
    public  DateTime?  DataChiusura 
	{
        get { return _DataChiusura; }
        set { _DataChiusura =  value; }
    }
    /// <summary>
    ///  Colonna <c>DataChiusura</c> di tipo <c>string</c> che accetta valori nulli
    ///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[DataChiusura]</para>
    ///<para>Contenuto della colonna :  </para>
    /// </summary>
    public  string  DataChiusura_Str 
	{
		get { return TnetConvert.ToDataString(_DataChiusura); }
		set { _DataChiusura =  TnetConvert.ToDatetimeOrNull(value); }
    }

	/// <summary>
	/// Colonna <c>DataFirma</c> di tipo <c>System.Nullable<System.DateTime></c> che accetta valori nulli
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[DataFirma]</para>
	///<para>Contenuto della colonna :  </para>
	/// </summary>
    public  DateTime?  DataFirma 
	{
        get { return _DataFirma; }
        set { _DataFirma =  value; }
    }
    /// <summary>
    ///  Colonna <c>DataFirma</c> di tipo <c>string</c> che accetta valori nulli
    ///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[DataFirma]</para>
    ///<para>Contenuto della colonna :  </para>
    /// </summary>
    public  string  DataFirma_Str 
	{
		get { return TnetConvert.ToDataString(_DataFirma); }
		set { _DataFirma =  TnetConvert.ToDatetimeOrNull(value); }
    }

	/// <summary>
	/// Colonna <c>InizioProgressivo</c> di tipo <c>System.Nullable<int></c> che accetta valori nulli
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[InizioProgressivo]</para>
	///<para>Contenuto della colonna :  </para>
	/// </summary>
    public  int?  InizioProgressivo 
	{
        get { return _InizioProgressivo; }
        set { _InizioProgressivo =  value; }
    }

	/// <summary>
	/// Colonna <c>FineProgressivo</c> di tipo <c>System.Nullable<int></c> che accetta valori nulli
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[FineProgressivo]</para>
	///<para>Contenuto della colonna :  </para>
	/// </summary>
    public  int?  FineProgressivo 
	{
        get { return _FineProgressivo; }
        set { _FineProgressivo =  value; }
    }

	/// <summary>
	/// Colonna <c>InizioProgressivoData</c> di tipo <c>System.Nullable<System.DateTime></c> che accetta valori nulli
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[InizioProgressivoData]</para>
	///<para>Contenuto della colonna :  </para>
	/// </summary>
    public  DateTime?  InizioProgressivoData 
	{
        get { return _InizioProgressivoData; }
        set { _InizioProgressivoData =  value; }
    }
    /// <summary>
    ///  Colonna <c>InizioProgressivoData</c> di tipo <c>string</c> che accetta valori nulli
    ///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[InizioProgressivoData]</para>
    ///<para>Contenuto della colonna :  </para>
    /// </summary>
    public  string  InizioProgressivoData_Str 
	{
		get { return TnetConvert.ToDataString(_InizioProgressivoData); }
		set { _InizioProgressivoData =  TnetConvert.ToDatetimeOrNull(value); }
    }

	/// <summary>
	/// Colonna <c>FineProgressivoData</c> di tipo <c>System.Nullable<System.DateTime></c> che accetta valori nulli
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[FineProgressivoData]</para>
	///<para>Contenuto della colonna :  </para>
	/// </summary>
    public  DateTime?  FineProgressivoData 
	{
        get { return _FineProgressivoData; }
        set { _FineProgressivoData =  value; }
    }
    /// <summary>
    ///  Colonna <c>FineProgressivoData</c> di tipo <c>string</c> che accetta valori nulli
    ///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[FineProgressivoData]</para>
    ///<para>Contenuto della colonna :  </para>
    /// </summary>
    public  string  FineProgressivoData_Str 
	{
		get { return TnetConvert.ToDataString(_FineProgressivoData); }
		set { _FineProgressivoData =  TnetConvert.ToDatetimeOrNull(value); }
    }

	/// <summary>
	/// Colonna <c>ValoreCampoRottura</c> di tipo <c>string</c> che accetta valori nulli
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[ValoreCampoRottura]</para>
	///<para>Contenuto della colonna :  </para>
	/// </summary>
    public  string  ValoreCampoRottura 
	{
        get { return _ValoreCampoRottura; }
        set { _ValoreCampoRottura =  value; }
    }

	/// <summary>
	/// Colonna <c>CodSupportoArchiviazioneMassa</c> di tipo <c>string</c> che accetta valori nulli
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[CodSupportoArchiviazioneMassa]</para>
	///<para>Contenuto della colonna :  </para>
	/// </summary>
    public  string  CodSupportoArchiviazioneMassa 
	{
        get { return _CodSupportoArchiviazioneMassa; }
        set { _CodSupportoArchiviazioneMassa =  value; }
    }

	/// <summary>
	/// Colonna <c>Note</c> di tipo <c>string</c> che accetta valori nulli
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[Note]</para>
	///<para>Contenuto della colonna :  </para>
	/// </summary>
    public  string  Note 
	{
        get { return _Note; }
        set { _Note =  value; }
    }

	/// <summary>
	/// Colonna <c>ValoreCampoRottura2</c> di tipo <c>string</c> che accetta valori nulli
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[ValoreCampoRottura2]</para>
	///<para>Contenuto della colonna :  </para>
	/// </summary>
    public  string  ValoreCampoRottura2 
	{
        get { return _ValoreCampoRottura2; }
        set { _ValoreCampoRottura2 =  value; }
    }

	/// <summary>
	/// Colonna <c>SaltaControlliProgrConAltriLotti</c> di tipo <c>string</c> che accetta valori nulli
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[SaltaControlliProgrConAltriLotti]</para>
	///<para>Contenuto della colonna : 'N'</para>
	/// </summary>
    public  string  SaltaControlliProgrConAltriLotti 
	{
        get { return _SaltaControlliProgrConAltriLotti; }
        set { _SaltaControlliProgrConAltriLotti =  value; }
    }

	/// <summary>
	/// Colonna <c>NomeXmlPerInvioASolrilin</c> di tipo <c>string</c> che accetta valori nulli
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[NomeXmlPerInvioASolrilin]</para>
	///<para>Contenuto della colonna :  </para>
	/// </summary>
    public  string  NomeXmlPerInvioASolrilin 
	{
        get { return _NomeXmlPerInvioASolrilin; }
        set { _NomeXmlPerInvioASolrilin =  value; }
    }

	/// <summary>
	/// Colonna <c>RespintoDaSolrilin</c> di tipo <c>string</c> che accetta valori nulli
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[RespintoDaSolrilin]</para>
	///<para>Contenuto della colonna :  </para>
	/// </summary>
    public  string  RespintoDaSolrilin 
	{
        get { return _RespintoDaSolrilin; }
        set { _RespintoDaSolrilin =  value; }
    }

	/// <summary>
	/// Colonna <c>AnnoImpostaImprontaInf</c> di tipo <c>short</c> che accetta valori nulli
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[AnnoImpostaImprontaInf]</para>
	///<para>Contenuto della colonna :  </para>
	/// </summary>
    public  short?  AnnoImpostaImprontaInf 
	{
        get { return _AnnoImpostaImprontaInf; }
        set { _AnnoImpostaImprontaInf =  value; }
    }

	/// <summary>
	/// Colonna <c>CodiceAnagraficaDittaImprontaInf</c> di tipo <c>string</c> che accetta valori nulli
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[CodiceAnagraficaDittaImprontaInf]</para>
	///<para>Contenuto della colonna :  </para>
	/// </summary>
    public  string  CodiceAnagraficaDittaImprontaInf 
	{
        get { return _CodiceAnagraficaDittaImprontaInf; }
        set { _CodiceAnagraficaDittaImprontaInf =  value; }
    }

	/// <summary>
	/// Colonna <c>SaltaControlliProgrInLotto</c> di tipo <c>string</c> che accetta valori nulli
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[SaltaControlliProgrInLotto]</para>
	///<para>Contenuto della colonna :  </para>
	/// </summary>
    public  string  SaltaControlliProgrInLotto 
	{
        get { return _SaltaControlliProgrInLotto; }
        set { _SaltaControlliProgrInLotto =  value; }
    }

	/// <summary>
	/// Colonna <c>StatoDocEasy</c> di tipo <c>string</c> che accetta valori nulli
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[StatoDocEasy]</para>
	///<para>Contenuto della colonna :  </para>
	/// </summary>
    public  string  StatoDocEasy 
	{
        get { return _StatoDocEasy; }
        set { _StatoDocEasy =  value; }
    }

	/// <summary>
	/// Colonna <c>ScartiDocEasy</c> di tipo <c>string</c> che accetta valori nulli
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[ScartiDocEasy]</para>
	///<para>Contenuto della colonna :  </para>
	/// </summary>
    public  string  ScartiDocEasy 
	{
        get { return _ScartiDocEasy; }
        set { _ScartiDocEasy =  value; }
    }

	/// <summary>
	/// Colonna <c>Storicizzato</c> di tipo <c>string</c> che accetta valori nulli
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[Storicizzato]</para>
	///<para>Contenuto della colonna : 'N'</para>
	/// </summary>
    public  string  Storicizzato 
	{
        get { return _Storicizzato; }
        set { _Storicizzato =  value; }
    }

	/// <summary>
	/// Colonna <c>CodiceBackup</c> di tipo <c>string</c> che accetta valori nulli
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[CodiceBackup]</para>
	///<para>Contenuto della colonna :  </para>
	/// </summary>
    public  string  CodiceBackup 
	{
        get { return _CodiceBackup; }
        set { _CodiceBackup =  value; }
    }

	/// <summary>
	/// Colonna <c>PDV_Codice</c> di tipo <c>string</c> che accetta valori nulli
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[PDV_Codice]</para>
	///<para>Contenuto della colonna :  </para>
	/// </summary>
    public  string  PDV_Codice 
	{
        get { return _PDV_Codice; }
        set { _PDV_Codice =  value; }
    }

	/// <summary>
	/// Colonna <c>PDV_VersioneSoftware</c> di tipo <c>string</c> che accetta valori nulli
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[PDV_VersioneSoftware]</para>
	///<para>Contenuto della colonna :  </para>
	/// </summary>
    public  string  PDV_VersioneSoftware 
	{
        get { return _PDV_VersioneSoftware; }
        set { _PDV_VersioneSoftware =  value; }
    }

	/// <summary>
	/// Colonna <c>PDV_ProduttoreSoftware</c> di tipo <c>string</c> che accetta valori nulli
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[PDV_ProduttoreSoftware]</para>
	///<para>Contenuto della colonna :  </para>
	/// </summary>
    public  string  PDV_ProduttoreSoftware 
	{
        get { return _PDV_ProduttoreSoftware; }
        set { _PDV_ProduttoreSoftware =  value; }
    }

	/// <summary>
	/// Colonna <c>PDV_DataCreazione</c> di tipo <c>System.Nullable<System.DateTime></c> che accetta valori nulli
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[PDV_DataCreazione]</para>
	///<para>Contenuto della colonna :  </para>
	/// </summary>
    public  DateTime?  PDV_DataCreazione 
	{
        get { return _PDV_DataCreazione; }
        set { _PDV_DataCreazione =  value; }
    }
    /// <summary>
    ///  Colonna <c>PDV_DataCreazione</c> di tipo <c>string</c> che accetta valori nulli
    ///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[PDV_DataCreazione]</para>
    ///<para>Contenuto della colonna :  </para>
    /// </summary>
    public  string  PDV_DataCreazione_Str 
	{
		get { return TnetConvert.ToDataString(_PDV_DataCreazione); }
		set { _PDV_DataCreazione =  TnetConvert.ToDatetimeOrNull(value); }
    }

	/// <summary>
	/// Colonna <c>PDV_Stato</c> di tipo <c>string</c> che accetta valori nulli
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[PDV_Stato]</para>
	///<para>Contenuto della colonna :  </para>
	/// </summary>
    public  string  PDV_Stato 
	{
        get { return _PDV_Stato; }
        set { _PDV_Stato =  value; }
    }

	/// <summary>
	/// Colonna <c>PDV_utente</c> di tipo <c>string</c> che accetta valori nulli
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[PDV_utente]</para>
	///<para>Contenuto della colonna :  </para>
	/// </summary>
    public  string  PDV_utente 
	{
        get { return _PDV_utente; }
        set { _PDV_utente =  value; }
    }

	/// <summary>
	/// Colonna <c>PDV_Produttore_Nome</c> di tipo <c>string</c> che accetta valori nulli
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[PDV_Produttore_Nome]</para>
	///<para>Contenuto della colonna :  </para>
	/// </summary>
    public  string  PDV_Produttore_Nome 
	{
        get { return _PDV_Produttore_Nome; }
        set { _PDV_Produttore_Nome =  value; }
    }

	/// <summary>
	/// Colonna <c>PDV_Produttore_CodFiscale</c> di tipo <c>string</c> che accetta valori nulli
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[PDV_Produttore_CodFiscale]</para>
	///<para>Contenuto della colonna :  </para>
	/// </summary>
    public  string  PDV_Produttore_CodFiscale 
	{
        get { return _PDV_Produttore_CodFiscale; }
        set { _PDV_Produttore_CodFiscale =  value; }
    }

	/// <summary>
	/// Colonna <c>PDV_Destinatario_Nome</c> di tipo <c>string</c> che accetta valori nulli
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[PDV_Destinatario_Nome]</para>
	///<para>Contenuto della colonna :  </para>
	/// </summary>
    public  string  PDV_Destinatario_Nome 
	{
        get { return _PDV_Destinatario_Nome; }
        set { _PDV_Destinatario_Nome =  value; }
    }

	/// <summary>
	/// Colonna <c>PDV_Destinatario_CodFiscale</c> di tipo <c>string</c> che accetta valori nulli
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[PDV_Destinatario_CodFiscale]</para>
	///<para>Contenuto della colonna :  </para>
	/// </summary>
    public  string  PDV_Destinatario_CodFiscale 
	{
        get { return _PDV_Destinatario_CodFiscale; }
        set { _PDV_Destinatario_CodFiscale =  value; }
    }

	/// <summary>
	/// Colonna <c>PDA_Codice</c> di tipo <c>string</c> che accetta valori nulli
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[PDA_Codice]</para>
	///<para>Contenuto della colonna :  </para>
	/// </summary>
    public  string  PDA_Codice 
	{
        get { return _PDA_Codice; }
        set { _PDA_Codice =  value; }
    }

	/// <summary>
	/// Colonna <c>PDA_VersioneSoftware</c> di tipo <c>string</c> che accetta valori nulli
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[PDA_VersioneSoftware]</para>
	///<para>Contenuto della colonna :  </para>
	/// </summary>
    public  string  PDA_VersioneSoftware 
	{
        get { return _PDA_VersioneSoftware; }
        set { _PDA_VersioneSoftware =  value; }
    }

	/// <summary>
	/// Colonna <c>PDA_ProduttoreSoftware</c> di tipo <c>string</c> che accetta valori nulli
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[PDA_ProduttoreSoftware]</para>
	///<para>Contenuto della colonna :  </para>
	/// </summary>
    public  string  PDA_ProduttoreSoftware 
	{
        get { return _PDA_ProduttoreSoftware; }
        set { _PDA_ProduttoreSoftware =  value; }
    }

	/// <summary>
	/// Colonna <c>PDA_DataCreazione</c> di tipo <c>System.Nullable<System.DateTime></c> che accetta valori nulli
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[PDA_DataCreazione]</para>
	///<para>Contenuto della colonna :  </para>
	/// </summary>
    public  DateTime?  PDA_DataCreazione 
	{
        get { return _PDA_DataCreazione; }
        set { _PDA_DataCreazione =  value; }
    }
    /// <summary>
    ///  Colonna <c>PDA_DataCreazione</c> di tipo <c>string</c> che accetta valori nulli
    ///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[PDA_DataCreazione]</para>
    ///<para>Contenuto della colonna :  </para>
    /// </summary>
    public  string  PDA_DataCreazione_Str 
	{
		get { return TnetConvert.ToDataString(_PDA_DataCreazione); }
		set { _PDA_DataCreazione =  TnetConvert.ToDatetimeOrNull(value); }
    }

	/// <summary>
	/// Colonna <c>PDA_Stato</c> di tipo <c>string</c> che accetta valori nulli
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[PDA_Stato]</para>
	///<para>Contenuto della colonna :  </para>
	/// </summary>
    public  string  PDA_Stato 
	{
        get { return _PDA_Stato; }
        set { _PDA_Stato =  value; }
    }

	/// <summary>
	/// Colonna <c>PDA_utente</c> di tipo <c>string</c> che accetta valori nulli
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[PDA_utente]</para>
	///<para>Contenuto della colonna :  </para>
	/// </summary>
    public  string  PDA_utente 
	{
        get { return _PDA_utente; }
        set { _PDA_utente =  value; }
    }

	/// <summary>
	/// Colonna <c>PDA_ResponsabileConservazione_Nome</c> di tipo <c>string</c> che accetta valori nulli
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[PDA_ResponsabileConservazione_Nome]</para>
	///<para>Contenuto della colonna :  </para>
	/// </summary>
    public  string  PDA_ResponsabileConservazione_Nome 
	{
        get { return _PDA_ResponsabileConservazione_Nome; }
        set { _PDA_ResponsabileConservazione_Nome =  value; }
    }

	/// <summary>
	/// Colonna <c>PDA_PDA_ResponsabileConservazione_CodFiscale</c> di tipo <c>string</c> che accetta valori nulli
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[PDA_PDA_ResponsabileConservazione_CodFiscale]</para>
	///<para>Contenuto della colonna :  </para>
	/// </summary>
    public  string  PDA_PDA_ResponsabileConservazione_CodFiscale 
	{
        get { return _PDA_PDA_ResponsabileConservazione_CodFiscale; }
        set { _PDA_PDA_ResponsabileConservazione_CodFiscale =  value; }
    }

	/// <summary>
	/// Colonna <c>SaltaControlliFirmaValida</c> di tipo <c>string</c> che accetta valori nulli
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[SaltaControlliFirmaValida]</para>
	///<para>Contenuto della colonna :  </para>
	/// </summary>
    public  string  SaltaControlliFirmaValida 
	{
        get { return _SaltaControlliFirmaValida; }
        set { _SaltaControlliFirmaValida =  value; }
    }

	/// <summary>
	/// Colonna <c>DataUltimaVerificaIntegrita</c> di tipo <c>System.Nullable<System.DateTime></c> che accetta valori nulli
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[DataUltimaVerificaIntegrita]</para>
	///<para>Contenuto della colonna :  </para>
	/// </summary>
    public  DateTime?  DataUltimaVerificaIntegrita 
	{
        get { return _DataUltimaVerificaIntegrita; }
        set { _DataUltimaVerificaIntegrita =  value; }
    }
    /// <summary>
    ///  Colonna <c>DataUltimaVerificaIntegrita</c> di tipo <c>string</c> che accetta valori nulli
    ///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[DataUltimaVerificaIntegrita]</para>
    ///<para>Contenuto della colonna :  </para>
    /// </summary>
    public  string  DataUltimaVerificaIntegrita_Str 
	{
		get { return TnetConvert.ToDataString(_DataUltimaVerificaIntegrita); }
		set { _DataUltimaVerificaIntegrita =  TnetConvert.ToDatetimeOrNull(value); }
    }

	/// <summary>
	/// Colonna <c>DataUltimaModifica</c> di tipo <c>System.Nullable<System.DateTime></c> che accetta valori nulli
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[DataUltimaModifica]</para>
	///<para>Contenuto della colonna :  </para>
	/// </summary>
    public  DateTime?  DataUltimaModifica 
	{
        get { return _DataUltimaModifica; }
        set { _DataUltimaModifica =  value; }
    }
    /// <summary>
    ///  Colonna <c>DataUltimaModifica</c> di tipo <c>string</c> che accetta valori nulli
    ///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[DataUltimaModifica]</para>
    ///<para>Contenuto della colonna :  </para>
    /// </summary>
    public  string  DataUltimaModifica_Str 
	{
		get { return TnetConvert.ToDataString(_DataUltimaModifica); }
		set { _DataUltimaModifica =  TnetConvert.ToDatetimeOrNull(value); }
    }

	/// <summary>
	/// Colonna <c>ID_LavorazioneFenberia</c> di tipo <c>System.Nullable<int></c> che accetta valori nulli
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[ID_LavorazioneFenberia]</para>
	///<para>Contenuto della colonna :  </para>
	/// </summary>
    public  int?  ID_LavorazioneFenberia 
	{
        get { return _ID_LavorazioneFenberia; }
        set { _ID_LavorazioneFenberia =  value; }
    }

	/// <summary>
	/// Colonna <c>StatoFenberia</c> di tipo <c>string</c> che accetta valori nulli
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[StatoFenberia]</para>
	///<para>Contenuto della colonna :  </para>
	/// </summary>
    public  string  StatoFenberia 
	{
        get { return _StatoFenberia; }
        set { _StatoFenberia =  value; }
    }

	/// <summary>
	/// Colonna <c>RdVFenberia</c> di tipo <c>string</c> che accetta valori nulli
	///<para>Estremi della colonna : [dbo].[AS_Lotti_Testata].[RdVFenberia]</para>
	///<para>Contenuto della colonna :  </para>
	/// </summary>
    public  string  RdVFenberia 
	{
        get { return _RdVFenberia; }
        set { _RdVFenberia =  value; }
    }

    public int NN_Codice
    {
        get
        {
            try
            {
                return Convert.ToInt32(_Codice);
            }
            catch
            {
                return 0;
            }
        }
    }

    public int NN_TipoDocumento
    {
        get
        {
            try
            {
                return Convert.ToInt32(_TipoDocumento);
            }
            catch
            {
                return 0;
            }
        }
    }

    public DateTime NN_DataCreazione
    {
        get
        {
            try
            {
                return Convert.ToDateTime(_DataCreazione);
            }
            catch
            {
                return new DateTime(1900,1,1);
            }
        }
    }

    public DateTime NN_DataChiusura
    {
        get
        {
            try
            {
                return Convert.ToDateTime(_DataChiusura);
            }
            catch
            {
                return new DateTime(1900,1,1);
            }
        }
    }

    public DateTime NN_DataFirma
    {
        get
        {
            try
            {
                return Convert.ToDateTime(_DataFirma);
            }
            catch
            {
                return new DateTime(1900,1,1);
            }
        }
    }

    public int NN_InizioProgressivo
    {
        get
        {
            try
            {
                return Convert.ToInt32(_InizioProgressivo);
            }
            catch
            {
                return 0;
            }
        }
    }

    public int NN_FineProgressivo
    {
        get
        {
            try
            {
                return Convert.ToInt32(_FineProgressivo);
            }
            catch
            {
                return 0;
            }
        }
    }

    public DateTime NN_InizioProgressivoData
    {
        get
        {
            try
            {
                return Convert.ToDateTime(_InizioProgressivoData);
            }
            catch
            {
                return new DateTime(1900,1,1);
            }
        }
    }

    public DateTime NN_FineProgressivoData
    {
        get
        {
            try
            {
                return Convert.ToDateTime(_FineProgressivoData);
            }
            catch
            {
                return new DateTime(1900,1,1);
            }
        }
    }

    public short NN_AnnoImpostaImprontaInf
    {
        get
        {
            try
            {
                return Convert.ToInt16(_AnnoImpostaImprontaInf);
            }
            catch
            {
                return 0;
            }
        }
    }

    public DateTime NN_PDV_DataCreazione
    {
        get
        {
            try
            {
                return Convert.ToDateTime(_PDV_DataCreazione);
            }
            catch
            {
                return new DateTime(1900,1,1);
            }
        }
    }

    public DateTime NN_PDA_DataCreazione
    {
        get
        {
            try
            {
                return Convert.ToDateTime(_PDA_DataCreazione);
            }
            catch
            {
                return new DateTime(1900,1,1);
            }
        }
    }

    public DateTime NN_DataUltimaVerificaIntegrita
    {
        get
        {
            try
            {
                return Convert.ToDateTime(_DataUltimaVerificaIntegrita);
            }
            catch
            {
                return new DateTime(1900,1,1);
            }
        }
    }

    public DateTime NN_DataUltimaModifica
    {
        get
        {
            try
            {
                return Convert.ToDateTime(_DataUltimaModifica);
            }
            catch
            {
                return new DateTime(1900,1,1);
            }
        }
    }

    public int NN_ID_LavorazioneFenberia
    {
        get
        {
            try
            {
                return Convert.ToInt32(_ID_LavorazioneFenberia);
            }
            catch
            {
                return 0;
            }
        }
    }

    private  bool _IsNew;
    public bool IsNew 
	{
        get{ return _IsNew;}
        set{ _IsNew = value;}
    }


#region default ctor

    public  AS_Lotti_Testata()
    {
        _IsNew = true;
        _CodiceDitta = "";
        _CodDescrittivo = "";
        _TipoDocumento = 0 ;
        _ClasseRaggruppamento = "";
        _Stato = "A";
        _DataCreazione = DateTime.Parse("01/01/1900",new CultureInfo("it-IT", false));
        _InizioProgressivo = 0 ;
        _FineProgressivo = 0 ;
        _InizioProgressivoData = DateTime.Parse("01/01/1900",new CultureInfo("it-IT", false));
        _FineProgressivoData = DateTime.Parse("01/01/1900",new CultureInfo("it-IT", false));
        _ValoreCampoRottura = "";
        _CodSupportoArchiviazioneMassa = "";
        _Note = "";
        _ValoreCampoRottura2 = "";
        _SaltaControlliProgrConAltriLotti = "N";
        _NomeXmlPerInvioASolrilin = "";
        _RespintoDaSolrilin = "N";
        _AnnoImpostaImprontaInf = (short)0 ;
        _CodiceAnagraficaDittaImprontaInf = "";
        _SaltaControlliProgrInLotto = "N";
        _Storicizzato = "N";
        _CodiceBackup = "";
        _SaltaControlliFirmaValida = "N";

    }
#endregion

#region static metodi

    private static AS_Lotti_Testata GetByReaderRow(SqlDataReader rd)
    {

    	AS_Lotti_Testata c = new AS_Lotti_Testata();
        if ( rd["Codice"] != System.DBNull.Value )
        {
            c.Codice = Convert.ToInt32(rd["Codice"]);
        }

    
        if ( rd["CodiceDitta"] != System.DBNull.Value )
        {
            c.CodiceDitta = Convert.ToString(rd["CodiceDitta"]);
        }

    
        if ( rd["CodDescrittivo"] != System.DBNull.Value )
        {
            c.CodDescrittivo = Convert.ToString(rd["CodDescrittivo"]);
        }

    
        if ( rd["TipoDocumento"] != System.DBNull.Value )
        {
            c.TipoDocumento = Convert.ToInt32(rd["TipoDocumento"]);
        }

    
        if ( rd["ClasseRaggruppamento"] != System.DBNull.Value )
        {
            c.ClasseRaggruppamento = Convert.ToString(rd["ClasseRaggruppamento"]);
        }

    
        if ( rd["Stato"] != System.DBNull.Value )
        {
            c.Stato = Convert.ToString(rd["Stato"]);
        }

    
        if ( rd["DataCreazione"] != System.DBNull.Value )
        {
            c.DataCreazione = Convert.ToDateTime(rd["DataCreazione"]);
        }

    
        if ( rd["DataChiusura"] != System.DBNull.Value )
        {
            c.DataChiusura = Convert.ToDateTime(rd["DataChiusura"]);
        }

    
        if ( rd["DataFirma"] != System.DBNull.Value )
        {
            c.DataFirma = Convert.ToDateTime(rd["DataFirma"]);
        }

    
        if ( rd["InizioProgressivo"] != System.DBNull.Value )
        {
            c.InizioProgressivo = Convert.ToInt32(rd["InizioProgressivo"]);
        }

    
        if ( rd["FineProgressivo"] != System.DBNull.Value )
        {
            c.FineProgressivo = Convert.ToInt32(rd["FineProgressivo"]);
        }

    
        if ( rd["InizioProgressivoData"] != System.DBNull.Value )
        {
            c.InizioProgressivoData = Convert.ToDateTime(rd["InizioProgressivoData"]);
        }

    
        if ( rd["FineProgressivoData"] != System.DBNull.Value )
        {
            c.FineProgressivoData = Convert.ToDateTime(rd["FineProgressivoData"]);
        }

    
        if ( rd["ValoreCampoRottura"] != System.DBNull.Value )
        {
            c.ValoreCampoRottura = Convert.ToString(rd["ValoreCampoRottura"]);
        }

    
        if ( rd["CodSupportoArchiviazioneMassa"] != System.DBNull.Value )
        {
            c.CodSupportoArchiviazioneMassa = Convert.ToString(rd["CodSupportoArchiviazioneMassa"]);
        }

    
        if ( rd["Note"] != System.DBNull.Value )
        {
            c.Note = Convert.ToString(rd["Note"]);
        }

    
        if ( rd["ValoreCampoRottura2"] != System.DBNull.Value )
        {
            c.ValoreCampoRottura2 = Convert.ToString(rd["ValoreCampoRottura2"]);
        }

    
        if ( rd["SaltaControlliProgrConAltriLotti"] != System.DBNull.Value )
        {
            c.SaltaControlliProgrConAltriLotti = Convert.ToString(rd["SaltaControlliProgrConAltriLotti"]);
        }

    
        if ( rd["NomeXmlPerInvioASolrilin"] != System.DBNull.Value )
        {
            c.NomeXmlPerInvioASolrilin = Convert.ToString(rd["NomeXmlPerInvioASolrilin"]);
        }

    
        if ( rd["RespintoDaSolrilin"] != System.DBNull.Value )
        {
            c.RespintoDaSolrilin = Convert.ToString(rd["RespintoDaSolrilin"]);
        }

    
        if ( rd["AnnoImpostaImprontaInf"] != System.DBNull.Value )
        {
            c.AnnoImpostaImprontaInf = Convert.ToInt16(rd["AnnoImpostaImprontaInf"]);
        }

    
        if ( rd["CodiceAnagraficaDittaImprontaInf"] != System.DBNull.Value )
        {
            c.CodiceAnagraficaDittaImprontaInf = Convert.ToString(rd["CodiceAnagraficaDittaImprontaInf"]);
        }

    
        if ( rd["SaltaControlliProgrInLotto"] != System.DBNull.Value )
        {
            c.SaltaControlliProgrInLotto = Convert.ToString(rd["SaltaControlliProgrInLotto"]);
        }

    
        if ( rd["StatoDocEasy"] != System.DBNull.Value )
        {
            c.StatoDocEasy = Convert.ToString(rd["StatoDocEasy"]);
        }

    
        if ( rd["ScartiDocEasy"] != System.DBNull.Value )
        {
            c.ScartiDocEasy = Convert.ToString(rd["ScartiDocEasy"]);
        }

    
        if ( rd["Storicizzato"] != System.DBNull.Value )
        {
            c.Storicizzato = Convert.ToString(rd["Storicizzato"]);
        }

    
        if ( rd["CodiceBackup"] != System.DBNull.Value )
        {
            c.CodiceBackup = Convert.ToString(rd["CodiceBackup"]);
        }

    
        if ( rd["PDV_Codice"] != System.DBNull.Value )
        {
            c.PDV_Codice = Convert.ToString(rd["PDV_Codice"]);
        }

    
        if ( rd["PDV_VersioneSoftware"] != System.DBNull.Value )
        {
            c.PDV_VersioneSoftware = Convert.ToString(rd["PDV_VersioneSoftware"]);
        }

    
        if ( rd["PDV_ProduttoreSoftware"] != System.DBNull.Value )
        {
            c.PDV_ProduttoreSoftware = Convert.ToString(rd["PDV_ProduttoreSoftware"]);
        }

    
        if ( rd["PDV_DataCreazione"] != System.DBNull.Value )
        {
            c.PDV_DataCreazione = Convert.ToDateTime(rd["PDV_DataCreazione"]);
        }

    
        if ( rd["PDV_Stato"] != System.DBNull.Value )
        {
            c.PDV_Stato = Convert.ToString(rd["PDV_Stato"]);
        }

    
        if ( rd["PDV_utente"] != System.DBNull.Value )
        {
            c.PDV_utente = Convert.ToString(rd["PDV_utente"]);
        }

    
        if ( rd["PDV_Produttore_Nome"] != System.DBNull.Value )
        {
            c.PDV_Produttore_Nome = Convert.ToString(rd["PDV_Produttore_Nome"]);
        }

    
        if ( rd["PDV_Produttore_CodFiscale"] != System.DBNull.Value )
        {
            c.PDV_Produttore_CodFiscale = Convert.ToString(rd["PDV_Produttore_CodFiscale"]);
        }

    
        if ( rd["PDV_Destinatario_Nome"] != System.DBNull.Value )
        {
            c.PDV_Destinatario_Nome = Convert.ToString(rd["PDV_Destinatario_Nome"]);
        }

    
        if ( rd["PDV_Destinatario_CodFiscale"] != System.DBNull.Value )
        {
            c.PDV_Destinatario_CodFiscale = Convert.ToString(rd["PDV_Destinatario_CodFiscale"]);
        }

    
        if ( rd["PDA_Codice"] != System.DBNull.Value )
        {
            c.PDA_Codice = Convert.ToString(rd["PDA_Codice"]);
        }

    
        if ( rd["PDA_VersioneSoftware"] != System.DBNull.Value )
        {
            c.PDA_VersioneSoftware = Convert.ToString(rd["PDA_VersioneSoftware"]);
        }

    
        if ( rd["PDA_ProduttoreSoftware"] != System.DBNull.Value )
        {
            c.PDA_ProduttoreSoftware = Convert.ToString(rd["PDA_ProduttoreSoftware"]);
        }

    
        if ( rd["PDA_DataCreazione"] != System.DBNull.Value )
        {
            c.PDA_DataCreazione = Convert.ToDateTime(rd["PDA_DataCreazione"]);
        }

    
        if ( rd["PDA_Stato"] != System.DBNull.Value )
        {
            c.PDA_Stato = Convert.ToString(rd["PDA_Stato"]);
        }

    
        if ( rd["PDA_utente"] != System.DBNull.Value )
        {
            c.PDA_utente = Convert.ToString(rd["PDA_utente"]);
        }

    
        if ( rd["PDA_ResponsabileConservazione_Nome"] != System.DBNull.Value )
        {
            c.PDA_ResponsabileConservazione_Nome = Convert.ToString(rd["PDA_ResponsabileConservazione_Nome"]);
        }

    
        if ( rd["PDA_PDA_ResponsabileConservazione_CodFiscale"] != System.DBNull.Value )
        {
            c.PDA_PDA_ResponsabileConservazione_CodFiscale = Convert.ToString(rd["PDA_PDA_ResponsabileConservazione_CodFiscale"]);
        }

    
        if ( rd["SaltaControlliFirmaValida"] != System.DBNull.Value )
        {
            c.SaltaControlliFirmaValida = Convert.ToString(rd["SaltaControlliFirmaValida"]);
        }

    
        if ( rd["DataUltimaVerificaIntegrita"] != System.DBNull.Value )
        {
            c.DataUltimaVerificaIntegrita = Convert.ToDateTime(rd["DataUltimaVerificaIntegrita"]);
        }

    
        if ( rd["DataUltimaModifica"] != System.DBNull.Value )
        {
            c.DataUltimaModifica = Convert.ToDateTime(rd["DataUltimaModifica"]);
        }

        if (rd["ID_LavorazioneFenberia"] != System.DBNull.Value)
        {
            c.ID_LavorazioneFenberia = Convert.ToInt32(rd["ID_LavorazioneFenberia"]);
        }


        if (rd["StatoFenberia"] != System.DBNull.Value)
        {
            c.StatoFenberia = Convert.ToString(rd["StatoFenberia"]);
        }


        if (rd["RdVFenberia"] != System.DBNull.Value)
        {
            c.RdVFenberia = Convert.ToString(rd["RdVFenberia"]);
        }

        c.IsNew = false;
    	return c;
    }

    /// <summary>
    /// Metodo che ritorna una collezione <see cref="AS_Lotti_Testata_Collection"/> con i risultati di tutta la tabella
    /// <para>Outupt : <see cref="AS_Lotti_Testata_Collection"/> </para>
    /// </summary>
    public static AS_Lotti_Testata_Collection GetAllCollection()
    {
        const string strSql = "SELECT * FROM AS_Lotti_Testata ";
        return GetByDataReader(new SqlCommand(strSql));
    }

    /// <summary>
    /// Metodo che ritorna una collezione <see cref="AS_Lotti_Testata_Collection"/> con i risultati di tutta la tabella
    /// <para>Outupt : <see cref="AS_Lotti_Testata_Collection"/> </para>
    /// </summary>
    public static AS_Lotti_Testata_Collection GetAllCollection_Ord(string ColsOrder)
    {
        string strSql = "SELECT * FROM AS_Lotti_Testata " +  "ORDER BY " + GetOrderByColonne(ColsOrder) + " ";
        return GetByDataReader(new SqlCommand(strSql));
    }

    private static string GetOrderByColonne(string ColsOrder)
    {
        string[] colonne = typeof(Columns).GetFields(BindingFlags.Public | BindingFlags.Static).Select(f => Convert.ToString(f.GetRawConstantValue())).ToArray();
        List<string> parti = new List<string>();
        foreach (string item in (ColsOrder ?? "").Split(','))
        {
            string[] token = item.Trim().Split(new char[] { ' ', '\t', '\r', '\n' }, StringSplitOptions.RemoveEmptyEntries);
            if (token.Length == 0 || token.Length > 2)
            {
                throw new ArgumentException("Ordinamento non valido: " + ColsOrder, "ColsOrder");
            }
            string nome = token[0].Trim('[', ']');
            string col = colonne.FirstOrDefault(c => String.Equals(c, nome, StringComparison.OrdinalIgnoreCase));
            if (col == null)
            {
                throw new ArgumentException("Ordinamento non valido: " + ColsOrder, "ColsOrder");
            }
            string dir = "";
            if (token.Length == 2)
            {
                if (String.Equals(token[1], "ASC", StringComparison.OrdinalIgnoreCase))
                    dir = " ASC";
                else if (String.Equals(token[1], "DESC", StringComparison.OrdinalIgnoreCase))
                    dir = " DESC";
                else
                    throw new ArgumentException("Ordinamento non valido: " + ColsOrder, "ColsOrder");
            }
            parti.Add("[" + col + "]" + dir);
        }
        return String.Join(", ", parti);
    }

    /// <summary>
    /// Metodo che ritorna una <see cref="DataTable"/> con tutti record in <see cref="AS_Lotti_Testata"/>
    /// <para>Output : <see cref="DataTable"/></para>
    /// </summary>
    public static DataTable GetAllDatatable()
    {
         const string strSql = "SELECT * FROM AS_Lotti_Testata";
        return TnetSql.ExecuteReader(strSql);
    }

    /// <summary>
    /// Metodo che ritorna una <see cref="DataTable"/> con tutti record in <see cref="AS_Lotti_Testata"/>
    /// <para>Output : <see cref="DataTable"/></para>
    /// </summary>
    public static DataTable GetAllDatatable_Ord(string ColsOrder)
    {
        string strSql = "SELECT * FROM AS_Lotti_Testata " + "ORDER BY " + GetOrderByColonne(ColsOrder) + " ";
        return TnetSql.ExecuteReader(strSql);
    }

    public static AS_Lotti_Testata_Collection GetByDataReader(SqlCommand cmd)
    {
        AS_Lotti_Testata_Collection c = new AS_Lotti_Testata_Collection();
        SqlConnection cnNew = new SqlConnection(TnetSql.ConnectionString);
        SqlDataReader rd = null;
        cmd.Connection = cnNew;
        cnNew.Open();
        bool first = true;
        try
        {
            rd = cmd.ExecuteReader();
            while (rd.Read())
            {
                if (first)
                {
                    first = false;
                    try
                    {
                        c.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"]; 
                    }
                    catch
                    {
                    }
                }
                c.Add(GetByReaderRow(rd));
            }
        }
        catch (SqlException ex)
        {
            throw new Exception(ex.Message, ex);
        }
        catch (Exception ex)
        {
            throw new Exception(ex.Message, ex);
        }
        finally
        {
            if (rd != null && !rd.IsClosed)
            {
                rd.Close();
            }
            cnNew.Close();
            cnNew.Dispose();
        }

        return c;
    }

    /// <summary>
    /// Metodo che ritorna il record <see cref="AS_Lotti_Testata"/> se il campo <c>Codice</c> e' uguale a <c>pk</c> altrimenti ritorna <c>null</c>
    /// <para>Input: <c>Codice</c> di tipo <c>int identity</c></para>
    /// <para>Output : <see cref="AS_Lotti_Testata"/></para>
    /// </summary>
    public static AS_Lotti_Testata GetByPk(object par_Codice)
    {
        AS_Lotti_Testata_Query query = new AS_Lotti_Testata_Query();

        //primary keys
        query.AddWhereUguale("Codice", par_Codice);

        AS_Lotti_Testata_Collection c = query.GetCollection();

        if (c.Count > 0)
        {
            return c[0];
        }
        else
        {
            return null;
        }

    }
#endregion

#region insert/update/delete

    private void AddParameters(SqlCommand cmd)
    {
        SqlParameter Codice;
        if (_Codice == null)
        {
            Codice = new SqlParameter("@Codice",System.DBNull.Value);
        }
        else
        {
            Codice = new SqlParameter("@Codice",this._Codice);
        }
        Codice.SqlDbType = SqlDbType.Int;
        cmd.Parameters.Add(Codice);

        SqlParameter CodiceDitta;
        if (_CodiceDitta == null)
        {
            CodiceDitta = new SqlParameter("@CodiceDitta",System.DBNull.Value);
        }
        else
        {
            CodiceDitta = new SqlParameter("@CodiceDitta",this._CodiceDitta);
        }
        CodiceDitta.SqlDbType = SqlDbType.NVarChar;
        cmd.Parameters.Add(CodiceDitta);

        SqlParameter CodDescrittivo;
        if (_CodDescrittivo == null)
        {
            CodDescrittivo = new SqlParameter("@CodDescrittivo",System.DBNull.Value);
        }
        else
        {
            CodDescrittivo = new SqlParameter("@CodDescrittivo",this._CodDescrittivo);
        }
        CodDescrittivo.SqlDbType = SqlDbType.NVarChar;
        cmd.Parameters.Add(CodDescrittivo);

        SqlParameter TipoDocumento;
        if (_TipoDocumento == null)
        {
            TipoDocumento = new SqlParameter("@TipoDocumento",System.DBNull.Value);
        }
        else
        {
            TipoDocumento = new SqlParameter("@TipoDocumento",this._TipoDocumento);
        }
        TipoDocumento.SqlDbType = SqlDbType.Int;
        cmd.Parameters.Add(TipoDocumento);

        SqlParameter ClasseRaggruppamento;
        if (_ClasseRaggruppamento == null)
        {
            ClasseRaggruppamento = new SqlParameter("@ClasseRaggruppamento",System.DBNull.Value);
        }
        else
        {
            ClasseRaggruppamento = new SqlParameter("@ClasseRaggruppamento",this._ClasseRaggruppamento);
        }
        ClasseRaggruppamento.SqlDbType = SqlDbType.NVarChar;
        cmd.Parameters.Add(ClasseRaggruppamento);

        SqlParameter Stato;
        if (_Stato == null)
        {
            Stato = new SqlParameter("@Stato",System.DBNull.Value);
        }
        else
        {
            Stato = new SqlParameter("@Stato",this._Stato);
        }
        Stato.SqlDbType = SqlDbType.NVarChar;
        cmd.Parameters.Add(Stato);

        SqlParameter DataCreazione;
        if (_DataCreazione == null)
        {
            DataCreazione = new SqlParameter("@DataCreazione",System.DBNull.Value);
        }
        else
        {
            DataCreazione = new SqlParameter("@DataCreazione",this._DataCreazione);
        }
        DataCreazione.SqlDbType = SqlDbType.DateTime;
        cmd.Parameters.Add(DataCreazione);

        SqlParameter DataChiusura;
        if (_DataChiusura == null)
        {
            DataChiusura = new SqlParameter("@DataChiusura",System.DBNull.Value);
        }
        else
        {
            DataChiusura = new SqlParameter("@DataChiusura",this._DataChiusura);
        }
        DataChiusura.SqlDbType = SqlDbType.DateTime;
        cmd.Parameters.Add(DataChiusura);

        SqlParameter DataFirma;
        if (_DataFirma == null)
        {
            DataFirma = new SqlParameter("@DataFirma",System.DBNull.Value);
        }
        else
        {
            DataFirma = new SqlParameter("@DataFirma",this._DataFirma);
        }
        DataFirma.SqlDbType = SqlDbType.DateTime;
        cmd.Parameters.Add(DataFirma);

        SqlParameter InizioProgressivo;
        if (_InizioProgressivo == null)
        {
            InizioProgressivo = new SqlParameter("@InizioProgressivo",System.DBNull.Value);
        }
        else
        {
            InizioProgressivo = new SqlParameter("@InizioProgressivo",this._InizioProgressivo);
        }
        InizioProgressivo.SqlDbType = SqlDbType.Int;
        cmd.Parameters.Add(InizioProgressivo);

        SqlParameter FineProgressivo;
        if (_FineProgressivo == null)
        {
            FineProgressivo = new SqlParameter("@FineProgressivo",System.DBNull.Value);
        }
        else
        {
            FineProgressivo = new SqlParameter("@FineProgressivo",this._FineProgressivo);
        }
        FineProgressivo.SqlDbType = SqlDbType.Int;
        cmd.Parameters.Add(FineProgressivo);

        SqlParameter InizioProgressivoData;
        if (_InizioProgressivoData == null)
        {
            InizioProgressivoData = new SqlParameter("@InizioProgressivoData",System.DBNull.Value);
        }
        else
        {
            InizioProgressivoData = new SqlParameter("@InizioProgressivoData",this._InizioProgressivoData);
        }
        InizioProgressivoData.SqlDbType = SqlDbType.DateTime;
        cmd.Parameters.Add(InizioProgressivoData);

        SqlParameter FineProgressivoData;
        if (_FineProgressivoData == null)
        {
            FineProgressivoData = new SqlParameter("@FineProgressivoData",System.DBNull.Value);
        }
        else
        {
            FineProgressivoData = new SqlParameter("@FineProgressivoData",this._FineProgressivoData);
        }
        FineProgressivoData.SqlDbType = SqlDbType.DateTime;
        cmd.Parameters.Add(FineProgressivoData);

        SqlParameter ValoreCampoRottura;
        if (_ValoreCampoRottura == null)
        {
            ValoreCampoRottura = new SqlParameter("@ValoreCampoRottura",System.DBNull.Value);
        }
        else
        {
            ValoreCampoRottura = new SqlParameter("@ValoreCampoRottura",this._ValoreCampoRottura);
        }
        ValoreCampoRottura.SqlDbType = SqlDbType.NVarChar;
        cmd.Parameters.Add(ValoreCampoRottura);

        SqlParameter CodSupportoArchiviazioneMassa;
        if (_CodSupportoArchiviazioneMassa == null)
        {
            CodSupportoArchiviazioneMassa = new SqlParameter("@CodSupportoArchiviazioneMassa",System.DBNull.Value);
        }
        else
        {
            CodSupportoArchiviazioneMassa = new SqlParameter("@CodSupportoArchiviazioneMassa",this._CodSupportoArchiviazioneMassa);
        }
        CodSupportoArchiviazioneMassa.SqlDbType = SqlDbType.NVarChar;
        cmd.Parameters.Add(CodSupportoArchiviazioneMassa);

        SqlParameter Note;
        if (_Note == null)
        {
            Note = new SqlParameter("@Note",System.DBNull.Value);
        }
        else
        {
            Note = new SqlParameter("@Note",this._Note);
        }
        Note.SqlDbType = SqlDbType.NVarChar;
        cmd.Parameters.Add(Note);

        SqlParameter ValoreCampoRottura2;
        if (_ValoreCampoRottura2 == null)
        {
            ValoreCampoRottura2 = new SqlParameter("@ValoreCampoRottura2",System.DBNull.Value);
        }
        else
        {
            ValoreCampoRottura2 = new SqlParameter("@ValoreCampoRottura2",this._ValoreCampoRottura2);
        }
        ValoreCampoRottura2.SqlDbType = SqlDbType.NVarChar;
        cmd.Parameters.Add(ValoreCampoRottura2);

        SqlParameter SaltaControlliProgrConAltriLotti;
        if (_SaltaControlliProgrConAltriLotti == null)
        {
            SaltaControlliProgrConAltriLotti = new SqlParameter("@SaltaControlliProgrConAltriLotti",System.DBNull.Value);
        }
        else
        {
            SaltaControlliProgrConAltriLotti = new SqlParameter("@SaltaControlliProgrConAltriLotti",this._SaltaControlliProgrConAltriLotti);
        }
        SaltaControlliProgrConAltriLotti.SqlDbType = SqlDbType.NVarChar;
        cmd.Parameters.Add(SaltaControlliProgrConAltriLotti);

        SqlParameter NomeXmlPerInvioASolrilin;
        if (_NomeXmlPerInvioASolrilin == null)
        {
            NomeXmlPerInvioASolrilin = new SqlParameter("@NomeXmlPerInvioASolrilin",System.DBNull.Value);
        }
        else
        {
            NomeXmlPerInvioASolrilin = new SqlParameter("@NomeXmlPerInvioASolrilin",this._NomeXmlPerInvioASolrilin);
        }
        NomeXmlPerInvioASolrilin.SqlDbType = SqlDbType.NVarChar;
        cmd.Parameters.Add(NomeXmlPerInvioASolrilin);

        SqlParameter RespintoDaSolrilin;
        if (_RespintoDaSolrilin == null)
        {
            RespintoDaSolrilin = new SqlParameter("@RespintoDaSolrilin",System.DBNull.Value);
        }
        else
        {
            RespintoDaSolrilin = new SqlParameter("@RespintoDaSolrilin",this._RespintoDaSolrilin);
        }
        RespintoDaSolrilin.SqlDbType = SqlDbType.NVarChar;
        cmd.Parameters.Add(RespintoDaSolrilin);

        SqlParameter AnnoImpostaImprontaInf;
        if (_AnnoImpostaImprontaInf == null)
        {
            AnnoImpostaImprontaInf = new SqlParameter("@AnnoImpostaImprontaInf",System.DBNull.Value);
        }
        else
        {
            AnnoImpostaImprontaInf = new SqlParameter("@AnnoImpostaImprontaInf",this._AnnoImpostaImprontaInf);
        }
        AnnoImpostaImprontaInf.SqlDbType = SqlDbType.SmallInt;
        cmd.Parameters.Add(AnnoImpostaImprontaInf);

        SqlParameter CodiceAnagraficaDittaImprontaInf;
        if (_CodiceAnagraficaDittaImprontaInf == null)
        {
            CodiceAnagraficaDittaImprontaInf = new SqlParameter("@CodiceAnagraficaDittaImprontaInf",System.DBNull.Value);
        }
        else
        {
            CodiceAnagraficaDittaImprontaInf = new SqlParameter("@CodiceAnagraficaDittaImprontaInf",this._CodiceAnagraficaDittaImprontaInf);
        }
        CodiceAnagraficaDittaImprontaInf.SqlDbType = SqlDbType.NVarChar;
        cmd.Parameters.Add(CodiceAnagraficaDittaImprontaInf);

        SqlParameter SaltaControlliProgrInLotto;
        if (_SaltaControlliProgrInLotto == null)
        {
            SaltaControlliProgrInLotto = new SqlParameter("@SaltaControlliProgrInLotto",System.DBNull.Value);
        }
        else
        {
            SaltaControlliProgrInLotto = new SqlParameter("@SaltaControlliProgrInLotto",this._SaltaControlliProgrInLotto);
        }
        SaltaControlliProgrInLotto.SqlDbType = SqlDbType.NVarChar;
        cmd.Parameters.Add(SaltaControlliProgrInLotto);

        SqlParameter StatoDocEasy;
        if (_StatoDocEasy == null)
        {
            StatoDocEasy = new SqlParameter("@StatoDocEasy",System.DBNull.Value);
        }
        else
        {
            StatoDocEasy = new SqlParameter("@StatoDocEasy",this._StatoDocEasy);
        }
        StatoDocEasy.SqlDbType = SqlDbType.NVarChar;
        cmd.Parameters.Add(StatoDocEasy);

        SqlParameter ScartiDocEasy;
        if (_ScartiDocEasy == null)
        {
            ScartiDocEasy = new SqlParameter("@ScartiDocEasy",System.DBNull.Value);
        }
        else
        {
            ScartiDocEasy = new SqlParameter("@ScartiDocEasy",this._ScartiDocEasy);
        }
        ScartiDocEasy.SqlDbType = SqlDbType.NVarChar;
        cmd.Parameters.Add(ScartiDocEasy);

        SqlParameter Storicizzato;
        if (_Storicizzato == null)
        {
            Storicizzato = new SqlParameter("@Storicizzato",System.DBNull.Value);
        }
        else
        {
            Storicizzato = new SqlParameter("@Storicizzato",this._Storicizzato);
        }
        Storicizzato.SqlDbType = SqlDbType.NVarChar;
        cmd.Parameters.Add(Storicizzato);

        SqlParameter CodiceBackup;
        if (_CodiceBackup == null)
        {
            CodiceBackup = new SqlParameter("@CodiceBackup",System.DBNull.Value);
        }
        else
        {
            CodiceBackup = new SqlParameter("@CodiceBackup",this._CodiceBackup);
        }
        CodiceBackup.SqlDbType = SqlDbType.NVarChar;
        cmd.Parameters.Add(CodiceBackup);

        SqlParameter PDV_Codice;
        if (_PDV_Codice == null)
        {
            PDV_Codice = new SqlParameter("@PDV_Codice",System.DBNull.Value);
        }
        else
        {
            PDV_Codice = new SqlParameter("@PDV_Codice",this._PDV_Codice);
        }
        PDV_Codice.SqlDbType = SqlDbType.NVarChar;
        cmd.Parameters.Add(PDV_Codice);

        SqlParameter PDV_VersioneSoftware;
        if (_PDV_VersioneSoftware == null)
        {
            PDV_VersioneSoftware = new SqlParameter("@PDV_VersioneSoftware",System.DBNull.Value);
        }
        else
        {
            PDV_VersioneSoftware = new SqlParameter("@PDV_VersioneSoftware",this._PDV_VersioneSoftware);
        }
        PDV_VersioneSoftware.SqlDbType = SqlDbType.NVarChar;
        cmd.Parameters.Add(PDV_VersioneSoftware);

        SqlParameter PDV_ProduttoreSoftware;
        if (_PDV_ProduttoreSoftware == null)
        {
            PDV_ProduttoreSoftware = new SqlParameter("@PDV_ProduttoreSoftware",System.DBNull.Value);
        }
        else
        {
            PDV_ProduttoreSoftware = new SqlParameter("@PDV_ProduttoreSoftware",this._PDV_ProduttoreSoftware);
        }
        PDV_ProduttoreSoftware.SqlDbType = SqlDbType.NVarChar;
        cmd.Parameters.Add(PDV_ProduttoreSoftware);

        SqlParameter PDV_DataCreazione;
        if (_PDV_DataCreazione == null)
        {
            PDV_DataCreazione = new SqlParameter("@PDV_DataCreazione",System.DBNull.Value);
        }
        else
        {
            PDV_DataCreazione = new SqlParameter("@PDV_DataCreazione",this._PDV_DataCreazione);
        }
        PDV_DataCreazione.SqlDbType = SqlDbType.DateTime;
        cmd.Parameters.Add(PDV_DataCreazione);

        SqlParameter PDV_Stato;
        if (_PDV_Stato == null)
        {
            PDV_Stato = new SqlParameter("@PDV_Stato",System.DBNull.Value);
        }
        else
        {
            PDV_Stato = new SqlParameter("@PDV_Stato",this._PDV_Stato);
        }
        PDV_Stato.SqlDbType = SqlDbType.NVarChar;
        cmd.Parameters.Add(PDV_Stato);

        SqlParameter PDV_utente;
        if (_PDV_utente == null)
        {
            PDV_utente = new SqlParameter("@PDV_utente",System.DBNull.Value);
        }
        else
        {
            PDV_utente = new SqlParameter("@PDV_utente",this._PDV_utente);
        }
        PDV_utente.SqlDbType = SqlDbType.NVarChar;
        cmd.Parameters.Add(PDV_utente);

        SqlParameter PDV_Produttore_Nome;
        if (_PDV_Produttore_Nome == null)
        {
            PDV_Produttore_Nome = new SqlParameter("@PDV_Produttore_Nome",System.DBNull.Value);
        }
        else
        {
            PDV_Produttore_Nome = new SqlParameter("@PDV_Produttore_Nome",this._PDV_Produttore_Nome);
        }
        PDV_Produttore_Nome.SqlDbType = SqlDbType.NVarChar;
        cmd.Parameters.Add(PDV_Produttore_Nome);

        SqlParameter PDV_Produttore_CodFiscale;
        if (_PDV_Produttore_CodFiscale == null)
        {
            PDV_Produttore_CodFiscale = new SqlParameter("@PDV_Produttore_CodFiscale",System.DBNull.Value);
        }
        else
        {
            PDV_Produttore_CodFiscale = new SqlParameter("@PDV_Produttore_CodFiscale",this._PDV_Produttore_CodFiscale);
        }
        PDV_Produttore_CodFiscale.SqlDbType = SqlDbType.NVarChar;
        cmd.Parameters.Add(PDV_Produttore_CodFiscale);

        SqlParameter PDV_Destinatario_Nome;
        if (_PDV_Destinatario_Nome == null)
        {
            PDV_Destinatario_Nome = new SqlParameter("@PDV_Destinatario_Nome",System.DBNull.Value);
        }
        else
        {
            PDV_Destinatario_Nome = new SqlParameter("@PDV_Destinatario_Nome",this._PDV_Destinatario_Nome);
        }
        PDV_Destinatario_Nome.SqlDbType = SqlDbType.NVarChar;
        cmd.Parameters.Add(PDV_Destinatario_Nome);

        SqlParameter PDV_Destinatario_CodFiscale;
        if (_PDV_Destinatario_CodFiscale == null)
        {
            PDV_Destinatario_CodFiscale = new SqlParameter("@PDV_Destinatario_CodFiscale",System.DBNull.Value);
        }
        else
        {
            PDV_Destinatario_CodFiscale = new SqlParameter("@PDV_Destinatario_CodFiscale",this._PDV_Destinatario_CodFiscale);
        }
        PDV_Destinatario_CodFiscale.SqlDbType = SqlDbType.NVarChar;
        cmd.Parameters.Add(PDV_Destinatario_CodFiscale);

        SqlParameter PDA_Codice;
        if (_PDA_Codice == null)
        {
            PDA_Codice = new SqlParameter("@PDA_Codice",System.DBNull.Value);
        }
        else
        {
            PDA_Codice = new SqlParameter("@PDA_Codice",this._PDA_Codice);
        }
        PDA_Codice.SqlDbType = SqlDbType.NVarChar;
        cmd.Parameters.Add(PDA_Codice);

        SqlParameter PDA_VersioneSoftware;
        if (_PDA_VersioneSoftware == null)
        {
            PDA_VersioneSoftware = new SqlParameter("@PDA_VersioneSoftware",System.DBNull.Value);
        }
        else
        {
            PDA_VersioneSoftware = new SqlParameter("@PDA_VersioneSoftware",this._PDA_VersioneSoftware);
        }
        PDA_VersioneSoftware.SqlDbType = SqlDbType.NVarChar;
        cmd.Parameters.Add(PDA_VersioneSoftware);

        SqlParameter PDA_ProduttoreSoftware;
        if (_PDA_ProduttoreSoftware == null)
        {
            PDA_ProduttoreSoftware = new SqlParameter("@PDA_ProduttoreSoftware",System.DBNull.Value);
        }
        else
        {
            PDA_ProduttoreSoftware = new SqlParameter("@PDA_ProduttoreSoftware",this._PDA_ProduttoreSoftware);
        }
        PDA_ProduttoreSoftware.SqlDbType = SqlDbType.NVarChar;
        cmd.Parameters.Add(PDA_ProduttoreSoftware);

        SqlParameter PDA_DataCreazione;
        if (_PDA_DataCreazione == null)
        {
            PDA_DataCreazione = new SqlParameter("@PDA_DataCreazione",System.DBNull.Value);
        }
        else
        {
            PDA_DataCreazione = new SqlParameter("@PDA_DataCreazione",this._PDA_DataCreazione);
        }
        PDA_DataCreazione.SqlDbType = SqlDbType.DateTime;
        cmd.Parameters.Add(PDA_DataCreazione);

        SqlParameter PDA_Stato;
        if (_PDA_Stato == null)
        {
            PDA_Stato = new SqlParameter("@PDA_Stato",System.DBNull.Value);
        }
        else
        {
            PDA_Stato = new SqlParameter("@PDA_Stato",this._PDA_Stato);
        }
        PDA_Stato.SqlDbType = SqlDbType.NVarChar;
        cmd.Parameters.Add(PDA_Stato);

        SqlParameter PDA_utente;
        if (_PDA_utente == null)
        {
            PDA_utente = new SqlParameter("@PDA_utente",System.DBNull.Value);
        }
        else
        {
            PDA_utente = new SqlParameter("@PDA_utente",this._PDA_utente);
        }
        PDA_utente.SqlDbType = SqlDbType.NVarChar;
        cmd.Parameters.Add(PDA_utente);

        SqlParameter PDA_ResponsabileConservazione_Nome;
        if (_PDA_ResponsabileConservazione_Nome == null)
        {
            PDA_ResponsabileConservazione_Nome = new SqlParameter("@PDA_ResponsabileConservazione_Nome",System.DBNull.Value);
        }
        else
        {
            PDA_ResponsabileConservazione_Nome = new SqlParameter("@PDA_ResponsabileConservazione_Nome",this._PDA_ResponsabileConservazione_Nome);
        }
        PDA_ResponsabileConservazione_Nome.SqlDbType = SqlDbType.NVarChar;
        cmd.Parameters.Add(PDA_ResponsabileConservazione_Nome);

        SqlParameter PDA_PDA_ResponsabileConservazione_CodFiscale;
        if (_PDA_PDA_ResponsabileConservazione_CodFiscale == null)
        {
            PDA_PDA_ResponsabileConservazione_CodFiscale = new SqlParameter("@PDA_PDA_ResponsabileConservazione_CodFiscale",System.DBNull.Value);
        }
        else
        {
            PDA_PDA_ResponsabileConservazione_CodFiscale = new SqlParameter("@PDA_PDA_ResponsabileConservazione_CodFiscale",this._PDA_PDA_ResponsabileConservazione_CodFiscale);
        }
        PDA_PDA_ResponsabileConservazione_CodFiscale.SqlDbType = SqlDbType.NVarChar;
        cmd.Parameters.Add(PDA_PDA_ResponsabileConservazione_CodFiscale);

        SqlParameter SaltaControlliFirmaValida;
        if (_SaltaControlliFirmaValida == null)
        {
            SaltaControlliFirmaValida = new SqlParameter("@SaltaControlliFirmaValida",System.DBNull.Value);
        }
        else
        {
            SaltaControlliFirmaValida = new SqlParameter("@SaltaControlliFirmaValida",this._SaltaControlliFirmaValida);
        }
        SaltaControlliFirmaValida.SqlDbType = SqlDbType.NVarChar;
        cmd.Parameters.Add(SaltaControlliFirmaValida);

        SqlParameter DataUltimaVerificaIntegrita;
        if (_DataUltimaVerificaIntegrita == null)
        {
            DataUltimaVerificaIntegrita = new SqlParameter("@DataUltimaVerificaIntegrita",System.DBNull.Value);
        }
        else
        {
            DataUltimaVerificaIntegrita = new SqlParameter("@DataUltimaVerificaIntegrita",this._DataUltimaVerificaIntegrita);
        }
        DataUltimaVerificaIntegrita.SqlDbType = SqlDbType.DateTime;
        cmd.Parameters.Add(DataUltimaVerificaIntegrita);

        SqlParameter DataUltimaModifica;
        if (_DataUltimaModifica == null)
        {
            DataUltimaModifica = new SqlParameter("@DataUltimaModifica",System.DBNull.Value);
        }
        else
        {
            DataUltimaModifica = new SqlParameter("@DataUltimaModifica",this._DataUltimaModifica);
        }
        DataUltimaModifica.SqlDbType = SqlDbType.DateTime;
        cmd.Parameters.Add(DataUltimaModifica);

        SqlParameter ID_LavorazioneFenberia;
        if (_ID_LavorazioneFenberia == null)
        {
            ID_LavorazioneFenberia = new SqlParameter("@ID_LavorazioneFenberia",System.DBNull.Value);
        }
        else
        {
            ID_LavorazioneFenberia = new SqlParameter("@ID_LavorazioneFenberia",this._ID_LavorazioneFenberia);
        }
        ID_LavorazioneFenberia.SqlDbType = SqlDbType.Int;
        cmd.Parameters.Add(ID_LavorazioneFenberia);


        SqlParameter StatoFenberia;
        if (_StatoFenberia == null)
        {
            StatoFenberia = new SqlParameter("@StatoFenberia",System.DBNull.Value);
        }
        else
        {
            StatoFenberia = new SqlParameter("@StatoFenberia",this._StatoFenberia);
        }
        StatoFenberia.SqlDbType = SqlDbType.NVarChar;
        cmd.Parameters.Add(StatoFenberia);


        SqlParameter RdVFenberia;
        if (_RdVFenberia == null)
        {
            RdVFenberia = new SqlParameter("@RdVFenberia",System.DBNull.Value);
        }
        else
        {
            RdVFenberia = new SqlParameter("@RdVFenberia",this._RdVFenberia);
        }
        RdVFenberia.SqlDbType = SqlDbType.Text;
        cmd.Parameters.Add(RdVFenberia);
    }

    public SqlCommand GetInsertCommand()
    {
        Verifica();

        SqlCommand cmd = new SqlCommand();

        AddParameters(cmd);
        cmd.CommandText = "INSERT INTO AS_Lotti_Testata(Codice, CodiceDitta, CodDescrittivo, TipoDocumento, ClasseRaggruppamento, Stato, DataCreazione, DataChiusura, DataFirma, InizioProgressivo, FineProgressivo, InizioProgressivoData, FineProgressivoData, ValoreCampoRottura, CodSupportoArchiviazioneMassa, Note, ValoreCampoRottura2, SaltaControlliProgrConAltriLotti, NomeXmlPerInvioASolrilin, RespintoDaSolrilin, AnnoImpostaImprontaInf, CodiceAnagraficaDittaImprontaInf, SaltaControlliProgrInLotto, StatoDocEasy, ScartiDocEasy, Storicizzato, CodiceBackup, PDV_Codice, PDV_VersioneSoftware, PDV_ProduttoreSoftware, PDV_DataCreazione, PDV_Stato, PDV_utente, PDV_Produttore_Nome, PDV_Produttore_CodFiscale, PDV_Destinatario_Nome, PDV_Destinatario_CodFiscale, PDA_Codice, PDA_VersioneSoftware, PDA_ProduttoreSoftware, PDA_DataCreazione, PDA_Stato, PDA_utente, PDA_ResponsabileConservazione_Nome, PDA_PDA_ResponsabileConservazione_CodFiscale, SaltaControlliFirmaValida, DataUltimaVerificaIntegrita, DataUltimaModifica, ID_LavorazioneFenberia, StatoFenberia, RdVFenberia) VALUES (@Codice, @CodiceDitta, @CodDescrittivo, @TipoDocumento, @ClasseRaggruppamento, @Stato, @DataCreazione, @DataChiusura, @DataFirma, @InizioProgressivo, @FineProgressivo, @InizioProgressivoData, @FineProgressivoData, @ValoreCampoRottura, @CodSupportoArchiviazioneMassa, @Note, @ValoreCampoRottura2, @SaltaControlliProgrConAltriLotti, @NomeXmlPerInvioASolrilin, @RespintoDaSolrilin, @AnnoImpostaImprontaInf, @CodiceAnagraficaDittaImprontaInf, @SaltaControlliProgrInLotto, @StatoDocEasy, @ScartiDocEasy, @Storicizzato, @CodiceBackup, @PDV_Codice, @PDV_VersioneSoftware, @PDV_ProduttoreSoftware, @PDV_DataCreazione, @PDV_Stato, @PDV_utente, @PDV_Produttore_Nome, @PDV_Produttore_CodFiscale, @PDV_Destinatario_Nome, @PDV_Destinatario_CodFiscale, @PDA_Codice, @PDA_VersioneSoftware, @PDA_ProduttoreSoftware, @PDA_DataCreazione, @PDA_Stato, @PDA_utente, @PDA_ResponsabileConservazione_Nome, @PDA_PDA_ResponsabileConservazione_CodFiscale, @SaltaControlliFirmaValida, @DataUltimaVerificaIntegrita, @DataUltimaModifica, @ID_LavorazioneFenberia, @StatoFenberia, @RdVFenberia)";
        return cmd;
    }

    public  Int32 Insert()
    {
        return TnetSql.ExecuteNonQuery(this.GetInsertCommand());
    }

    public SqlCommand GetUpdateCommand()
    {
        Verifica();

        SqlCommand cmd = new SqlCommand();

        AddParameters(cmd);
        cmd.CommandText = "UPDATE AS_Lotti_Testata SET CodiceDitta = @CodiceDitta,CodDescrittivo = @CodDescrittivo,TipoDocumento = @TipoDocumento,ClasseRaggruppamento = @ClasseRaggruppamento,Stato = @Stato,DataCreazione = @DataCreazione,DataChiusura = @DataChiusura,DataFirma = @DataFirma,InizioProgressivo = @InizioProgressivo,FineProgressivo = @FineProgressivo,InizioProgressivoData = @InizioProgressivoData,FineProgressivoData = @FineProgressivoData,ValoreCampoRottura = @ValoreCampoRottura,CodSupportoArchiviazioneMassa = @CodSupportoArchiviazioneMassa,Note = @Note,ValoreCampoRottura2 = @ValoreCampoRottura2,SaltaControlliProgrConAltriLotti = @SaltaControlliProgrConAltriLotti,NomeXmlPerInvioASolrilin = @NomeXmlPerInvioASolrilin,RespintoDaSolrilin = @RespintoDaSolrilin,AnnoImpostaImprontaInf = @AnnoImpostaImprontaInf,CodiceAnagraficaDittaImprontaInf = @CodiceAnagraficaDittaImprontaInf,SaltaControlliProgrInLotto = @SaltaControlliProgrInLotto,StatoDocEasy = @StatoDocEasy,ScartiDocEasy = @ScartiDocEasy,Storicizzato = @Storicizzato,CodiceBackup = @CodiceBackup,PDV_Codice = @PDV_Codice,PDV_VersioneSoftware = @PDV_VersioneSoftware,PDV_ProduttoreSoftware = @PDV_ProduttoreSoftware,PDV_DataCreazione = @PDV_DataCreazione,PDV_Stato = @PDV_Stato,PDV_utente = @PDV_utente,PDV_Produttore_Nome = @PDV_Produttore_Nome,PDV_Produttore_CodFiscale = @PDV_Produttore_CodFiscale,PDV_Destinatario_Nome = @PDV_Destinatario_Nome,PDV_Destinatario_CodFiscale = @PDV_Destinatario_CodFiscale,PDA_Codice = @PDA_Codice,PDA_VersioneSoftware = @PDA_VersioneSoftware,PDA_ProduttoreSoftware = @PDA_ProduttoreSoftware,PDA_DataCreazione = @PDA_DataCreazione,PDA_Stato = @PDA_Stato,PDA_utente = @PDA_utente,PDA_ResponsabileConservazione_Nome = @PDA_ResponsabileConservazione_Nome,PDA_PDA_ResponsabileConservazione_CodFiscale = @PDA_PDA_ResponsabileConservazione_CodFiscale,SaltaControlliFirmaValida = @SaltaControlliFirmaValida,DataUltimaVerificaIntegrita = @DataUltimaVerificaIntegrita,DataUltimaModifica = @DataUltimaModifica,ID_LavorazioneFenberia = @ID_LavorazioneFenberia,StatoFenberia = @StatoFenberia,RdVFenberia = @RdVFenberia WHERE Codice = @Codice";
        return cmd;
    }

    public  Int32 Update()
    {
        return TnetSql.ExecuteNonQuery(this.GetUpdateCommand());
    }

    public SqlCommand GetDeleteCommand()
    {
        SqlCommand cmd = new SqlCommand();

        SqlParameter Codice;
        if (_Codice == null)
        {
            Codice = new SqlParameter("@Codice",System.DBNull.Value);
        }
        else
        {
            Codice = new SqlParameter("@Codice",this._Codice);
        }
        Codice.SqlDbType = SqlDbType.Int;
        cmd.Parameters.Add(Codice);

        cmd.CommandText = "DELETE AS_Lotti_Testata WHERE Codice = @Codice";
        return cmd;
    }

    public  Int32 Delete()
    {
        return TnetSql.ExecuteNonQuery(this.GetDeleteCommand());
    }

    public  void Save()
    {
        if(this.IsNew)
        {
            Insert();
        }
        else
        {
            Update();
        }
    }

    public SqlCommand GetSaveCommand()
    {
		if(this.IsNew)
        {
            return this.GetInsertCommand();
        }
        else
        {
            return this.GetUpdateCommand();
		}
    }

    private void Verifica()
    {
        if (!String.IsNullOrEmpty(_CodiceDitta) && _CodiceDitta.Length > 15)
        {
            throw new Exception($@"Campo CodiceDitta: la lunghezza eccede i 15 caratteri consentiti");
        }

        if (!String.IsNullOrEmpty(_CodDescrittivo) && _CodDescrittivo.Length > 100)
        {
            throw new Exception($@"Campo CodDescrittivo: la lunghezza eccede i 100 caratteri consentiti");
        }

        if (!String.IsNullOrEmpty(_ClasseRaggruppamento) && _ClasseRaggruppamento.Length > 15)
        {
            throw new Exception($@"Campo ClasseRaggruppamento: la lunghezza eccede i 15 caratteri consentiti");
        }

        if (!String.IsNullOrEmpty(_Stato) && _Stato.Length > 1)
        {
            throw new Exception($@"Campo Stato: la lunghezza eccede i 1 caratteri consentiti");
        }

        if (!String.IsNullOrEmpty(_ValoreCampoRottura) && _ValoreCampoRottura.Length > 255)
        {
            throw new Exception($@"Campo ValoreCampoRottura: la lunghezza eccede i 255 caratteri consentiti");
        }

        if (!String.IsNullOrEmpty(_CodSupportoArchiviazioneMassa) && _CodSupportoArchiviazioneMassa.Length > 30)
        {
            throw new Exception($@"Campo CodSupportoArchiviazioneMassa: la lunghezza eccede i 30 caratteri consentiti");
        }

        if (!String.IsNullOrEmpty(_Note) && _Note.Length > 1000)
        {
            throw new Exception($@"Campo Note: la lunghezza eccede i 1000 caratteri consentiti");
        }

        if (!String.IsNullOrEmpty(_ValoreCampoRottura2) && _ValoreCampoRottura2.Length > 255)
        {
            throw new Exception($@"Campo ValoreCampoRottura2: la lunghezza eccede i 255 caratteri consentiti");
        }

        if (!String.IsNullOrEmpty(_SaltaControlliProgrConAltriLotti) && _SaltaControlliProgrConAltriLotti.Length > 1)
        {
            throw new Exception($@"Campo SaltaControlliProgrConAltriLotti: la lunghezza eccede i 1 caratteri consentiti");
        }

        if (!String.IsNullOrEmpty(_NomeXmlPerInvioASolrilin) && _NomeXmlPerInvioASolrilin.Length > 255)
        {
            throw new Exception($@"Campo NomeXmlPerInvioASolrilin: la lunghezza eccede i 255 caratteri consentiti");
        }

        if (!String.IsNullOrEmpty(_RespintoDaSolrilin) && _RespintoDaSolrilin.Length > 1)
        {
            throw new Exception($@"Campo RespintoDaSolrilin: la lunghezza eccede i 1 caratteri consentiti");
        }

        if (!String.IsNullOrEmpty(_CodiceAnagraficaDittaImprontaInf) && _CodiceAnagraficaDittaImprontaInf.Length > 20)
        {
            throw new Exception($@"Campo CodiceAnagraficaDittaImprontaInf: la lunghezza eccede i 20 caratteri consentiti");
        }

        if (!String.IsNullOrEmpty(_SaltaControlliProgrInLotto) && _SaltaControlliProgrInLotto.Length > 1)
        {
            throw new Exception($@"Campo SaltaControlliProgrInLotto: la lunghezza eccede i 1 caratteri consentiti");
        }

        if (!String.IsNullOrEmpty(_StatoDocEasy) && _StatoDocEasy.Length > 50)
        {
            throw new Exception($@"Campo StatoDocEasy: la lunghezza eccede i 50 caratteri consentiti");
        }

        if (!String.IsNullOrEmpty(_Storicizzato) && _Storicizzato.Length > 1)
        {
            throw new Exception($@"Campo Storicizzato: la lunghezza eccede i 1 caratteri consentiti");
        }

        if (!String.IsNullOrEmpty(_CodiceBackup) && _CodiceBackup.Length > 500)
        {
            throw new Exception($@"Campo CodiceBackup: la lunghezza eccede i 500 caratteri consentiti");
        }

        if (!String.IsNullOrEmpty(_PDV_Codice) && _PDV_Codice.Length > 150)
        {
            throw new Exception($@"Campo PDV_Codice: la lunghezza eccede i 150 caratteri consentiti");
        }

        if (!String.IsNullOrEmpty(_PDV_VersioneSoftware) && _PDV_VersioneSoftware.Length > 50)
        {
            throw new Exception($@"Campo PDV_VersioneSoftware: la lunghezza eccede i 50 caratteri consentiti");
        }

        if (!String.IsNullOrEmpty(_PDV_ProduttoreSoftware) && _PDV_ProduttoreSoftware.Length > 150)
        {
            throw new Exception($@"Campo PDV_ProduttoreSoftware: la lunghezza eccede i 150 caratteri consentiti");
        }

        if (!String.IsNullOrEmpty(_PDV_Stato) && _PDV_Stato.Length > 50)
        {
            throw new Exception($@"Campo PDV_Stato: la lunghezza eccede i 50 caratteri consentiti");
        }

        if (!String.IsNullOrEmpty(_PDV_utente) && _PDV_utente.Length > 500)
        {
            throw new Exception($@"Campo PDV_utente: la lunghezza eccede i 500 caratteri consentiti");
        }

        if (!String.IsNullOrEmpty(_PDV_Produttore_Nome) && _PDV_Produttore_Nome.Length > 500)
        {
            throw new Exception($@"Campo PDV_Produttore_Nome: la lunghezza eccede i 500 caratteri consentiti");
        }

        if (!String.IsNullOrEmpty(_PDV_Produttore_CodFiscale) && _PDV_Produttore_CodFiscale.Length > 16)
        {
            throw new Exception($@"Campo PDV_Produttore_CodFiscale: la lunghezza eccede i 16 caratteri consentiti");
        }

        if (!String.IsNullOrEmpty(_PDV_Destinatario_Nome) && _PDV_Destinatario_Nome.Length > 500)
        {
            throw new Exception($@"Campo PDV_Destinatario_Nome: la lunghezza eccede i 500 caratteri consentiti");
        }

        if (!String.IsNullOrEmpty(_PDV_Destinatario_CodFiscale) && _PDV_Destinatario_CodFiscale.Length > 16)
        {
            throw new Exception($@"Campo PDV_Destinatario_CodFiscale: la lunghezza eccede i 16 caratteri consentiti");
        }

        if (!String.IsNullOrEmpty(_PDA_Codice) && _PDA_Codice.Length > 150)
        {
            throw new Exception($@"Campo PDA_Codice: la lunghezza eccede i 150 caratteri consentiti");
        }

        if (!String.IsNullOrEmpty(_PDA_VersioneSoftware) && _PDA_VersioneSoftware.Length > 50)
        {
            throw new Exception($@"Campo PDA_VersioneSoftware: la lunghezza eccede i 50 caratteri consentiti");
        }

        if (!String.IsNullOrEmpty(_PDA_ProduttoreSoftware) && _PDA_ProduttoreSoftware.Length > 150)
        {
            throw new Exception($@"Campo PDA_ProduttoreSoftware: la lunghezza eccede i 150 caratteri consentiti");
        }

        if (!String.IsNullOrEmpty(_PDA_Stato) && _PDA_Stato.Length > 50)
        {
            throw new Exception($@"Campo PDA_Stato: la lunghezza eccede i 50 caratteri consentiti");
        }

        if (!String.IsNullOrEmpty(_PDA_utente) && _PDA_utente.Length > 500)
        {
            throw new Exception($@"Campo PDA_utente: la lunghezza eccede i 500 caratteri consentiti");
        }

        if (!String.IsNullOrEmpty(_PDA_ResponsabileConservazione_Nome) && _PDA_ResponsabileConservazione_Nome.Length > 500)
        {
            throw new Exception($@"Campo PDA_ResponsabileConservazione_Nome: la lunghezza eccede i 500 caratteri consentiti");
        }

        if (!String.IsNullOrEmpty(_PDA_PDA_ResponsabileConservazione_CodFiscale) && _PDA_PDA_ResponsabileConservazione_CodFiscale.Length > 16)
        {
            throw new Exception($@"Campo PDA_PDA_ResponsabileConservazione_CodFiscale: la lunghezza eccede i 16 caratteri consentiti");
        }

        if (!String.IsNullOrEmpty(_SaltaControlliFirmaValida) && _SaltaControlliFirmaValida.Length > 1)
        {
            throw new Exception($@"Campo SaltaControlliFirmaValida: la lunghezza eccede i 1 caratteri consentiti");
        }


        if (!String.IsNullOrEmpty(_StatoFenberia) && _StatoFenberia.Length > 50)
        {
            throw new Exception($@"Campo StatoFenberia: la lunghezza eccede i 50 caratteri consentiti");
        }



    }
#endregion

    public static int GetLength(string campo)
    {
        if (campo == "CodiceDitta")
        {
           return 15;
        }
        if (campo == "CodDescrittivo")
        {
           return 100;
        }
        if (campo == "ClasseRaggruppamento")
        {
           return 15;
        }
        if (campo == "Stato")
        {
           return 1;
        }
        if (campo == "ValoreCampoRottura")
        {
           return 255;
        }
        if (campo == "CodSupportoArchiviazioneMassa")
        {
           return 30;
        }
        if (campo == "Note")
        {
           return 1000;
        }
        if (campo == "ValoreCampoRottura2")
        {
           return 255;
        }
        if (campo == "SaltaControlliProgrConAltriLotti")
        {
           return 1;
        }
        if (campo == "NomeXmlPerInvioASolrilin")
        {
           return 255;
        }
        if (campo == "RespintoDaSolrilin")
        {
           return 1;
        }
        if (campo == "CodiceAnagraficaDittaImprontaInf")
        {
           return 20;
        }
        if (campo == "SaltaControlliProgrInLotto")
        {
           return 1;
        }
        if (campo == "StatoDocEasy")
        {
           return 50;
        }
        if (campo == "ScartiDocEasy")
        {
           return 0;
        }
        if (campo == "Storicizzato")
        {
           return 1;
        }
        if (campo == "CodiceBackup")
        {
           return 500;
        }
        if (campo == "PDV_Codice")
        {
           return 150;
        }
        if (campo == "PDV_VersioneSoftware")
        {
           return 50;
        }
        if (campo == "PDV_ProduttoreSoftware")
        {
           return 150;
        }
        if (campo == "PDV_Stato")
        {
           return 50;
        }
        if (campo == "PDV_utente")
        {
           return 500;
        }
        if (campo == "PDV_Produttore_Nome")
        {
           return 500;
        }
        if (campo == "PDV_Produttore_CodFiscale")
        {
           return 16;
        }
        if (campo == "PDV_Destinatario_Nome")
        {
           return 500;
        }
        if (campo == "PDV_Destinatario_CodFiscale")
        {
           return 16;
        }
        if (campo == "PDA_Codice")
        {
           return 150;
        }
        if (campo == "PDA_VersioneSoftware")
        {
           return 50;
        }
        if (campo == "PDA_ProduttoreSoftware")
        {
           return 150;
        }
        if (campo == "PDA_Stato")
        {
           return 50;
        }
        if (campo == "PDA_utente")
        {
           return 500;
        }
        if (campo == "PDA_ResponsabileConservazione_Nome")
        {
           return 500;
        }
        if (campo == "PDA_PDA_ResponsabileConservazione_CodFiscale")
        {
           return 16;
        }
        if (campo == "SaltaControlliFirmaValida")
        {
           return 1;
        }
        if (campo == "StatoFenberia")
        {
           return 50;
        }
        return -1;
    }

    public static bool bGetLottoAntecedente(int codLotto, ref int CodLottoAntecedente)
    {
        string strSql = @" SELECT   top 1      AS_Lotti_Testata_1.Codice  FROM            AS_Lotti_Testata INNER JOIN   AS_Lotti_Testata AS AS_Lotti_Testata_1
        ON AS_Lotti_Testata.TipoDocumento = AS_Lotti_Testata_1.TipoDocumento
       AND AS_Lotti_Testata.ClasseRaggruppamento = AS_Lotti_Testata_1.ClasseRaggruppamento 
        AND AS_Lotti_Testata.CodiceDitta = AS_Lotti_Testata_1.CodiceDitta
  WHERE        (AS_Lotti_Testata.Codice =@CodLotto) and ( AS_Lotti_Testata_1.Codice <>@CodLotto) and AS_Lotti_Testata_1.Stato<>'A'
       and (AS_Lotti_Testata_1.FineProgressivo<=AS_Lotti_Testata.InizioProgressivo
       and AS_Lotti_Testata_1.FineProgressivoData<=AS_Lotti_Testata.InizioProgressivoData
       and AS_Lotti_Testata_1.ValoreCampoRottura=AS_Lotti_Testata.ValoreCampoRottura
       and AS_Lotti_Testata_1.ValoreCampoRottura2=AS_Lotti_Testata.ValoreCampoRottura2)
  ORDER BY AS_Lotti_Testata_1.InizioProgressivoData DESC, AS_Lotti_Testata_1.InizioProgressivo DESC";

        SqlCommand cmd = new SqlCommand(strSql);
        SqlParameter par_CodLotto = new SqlParameter("@CodLotto", SqlDbType.Int);
        par_CodLotto.Value = codLotto;
        cmd.Parameters.Add(par_CodLotto);

        DataTable dt = TnetSql.ExecuteReader(cmd);
        if (dt != null && dt.Rows.Count > 0)
        {
            CodLottoAntecedente = Convert.ToInt32(dt.Rows[0][0]);
            return true;
        }

        strSql = @" SELECT   top 1      AS_Lotti_Testata_1.Codice  FROM            AS_Lotti_Testata INNER JOIN   AS_Lotti_Testata AS AS_Lotti_Testata_1
        ON AS_Lotti_Testata.TipoDocumento = AS_Lotti_Testata_1.TipoDocumento
       AND AS_Lotti_Testata.ClasseRaggruppamento = AS_Lotti_Testata_1.ClasseRaggruppamento 
        AND AS_Lotti_Testata.CodiceDitta = AS_Lotti_Testata_1.CodiceDitta
  WHERE        (AS_Lotti_Testata.Codice =@CodLotto) and ( AS_Lotti_Testata_1.Codice <>@CodLotto) and AS_Lotti_Testata_1.Stato<>'A'
       and (AS_Lotti_Testata_1.ValoreCampoRottura<>AS_Lotti_Testata.ValoreCampoRottura or AS_Lotti_Testata_1.ValoreCampoRottura2<>AS_Lotti_Testata.ValoreCampoRottura2)
  ORDER BY AS_Lotti_Testata_1.ValoreCampoRottura DESC, AS_Lotti_Testata_1.ValoreCampoRottura2 DESC,
       AS_Lotti_Testata_1.InizioProgressivoData DESC, AS_Lotti_Testata_1.InizioProgressivo DESC";
        cmd.CommandText = strSql;
        dt = TnetSql.ExecuteReader(cmd);
        if (dt != null && dt.Rows.Count > 0)
        {
            CodLottoAntecedente = Convert.ToInt32(dt.Rows[0][0]);
            return true;
        }
        return false;
    }

    public static bool bLottoConFattureElettronicheConNotificheSDI(int codLotto)
    {
        SqlCommand cmd = new SqlCommand (@"SELECT top 1       FE_Consolle_Notifiche.CodiceCategoria,  FE_Consolle_Notifiche.ChiaveRecordCategoria
FROM            FE_Consolle_Notifiche INNER JOIN
                         FE_Consolle ON FE_Consolle_Notifiche.ID_Record = FE_Consolle.ID_Record INNER JOIN
                         AS_Lotti_Corpo ON FE_Consolle.CodiceCategoria = AS_Lotti_Corpo.CodCategoria AND FE_Consolle.ChiaveRecordCategoria = AS_Lotti_Corpo.CodCampo
						 where AS_Lotti_Corpo.CodLotto=@CodLotto and FE_Consolle_Notifiche.Tipo='S' ");
        SqlParameter par_CodLotto = new SqlParameter("@CodLotto", SqlDbType.Int);
        par_CodLotto.Value = codLotto;
        cmd.Parameters.Add(par_CodLotto);
        DataTable dt = TnetSql.ExecuteReader(cmd);
        if (dt != null && dt.Rows.Count > 0)
        {
           
            return true;
        }

        return false;
    }
    public static DataTable NotificheFattureElettronicheInLotto(int codLotto)
    {
        SqlCommand cmd = new SqlCommand(@"SELECT      FE_Consolle_Notifiche.CodiceCategoria as CodCategoria,  FE_Consolle_Notifiche.ChiaveRecordCategoria as idCampo
FROM            FE_Consolle_Notifiche INNER JOIN
                         FE_Consolle ON FE_Consolle_Notifiche.ID_Record = FE_Consolle.ID_Record INNER JOIN
                         AS_Lotti_Corpo ON FE_Consolle.CodiceCategoria = AS_Lotti_Corpo.CodCategoria AND FE_Consolle.ChiaveRecordCategoria = AS_Lotti_Corpo.CodCampo
						 where FE_Consolle_Notifiche.Tipo='S' and  AS_Lotti_Corpo.CodLotto=@CodLotto");
        SqlParameter par_CodLotto = new SqlParameter("@CodLotto", SqlDbType.Int);
        par_CodLotto.Value = codLotto;
        cmd.Parameters.Add(par_CodLotto);
        return TnetSql.ExecuteReader(cmd);
    }
    public static AS_Lotti_Testata_Collection GetAllCollectionByFiltri(object par_CodiceDitta, object tipoFiltroCodice, object codice, object tipoFiltroStato, object Stato, object tipoFiltroStatoConservazione, object StatoConservazione, object tipoFiltroStatoWS, object StatoWS, object tipoFiltroTipoDocumento, object TipoDocumento, object tipoFiltroDataCreazione, object DataCreazione, object DataCreazioneA, object tipoFiltroDataFirma, object DataFirma, object DataFirmaA, object tipoFiltroDataChiusura, object DataChiusura, object ChiusuraA, object tipoFiltroDittaImpronta, object DittaImpronta, object tipoFiltroAnno, object Anno, object AnnoA, object tipoFiltroClasse, object Classe)
    {
        AS_Lotti_Testata_Query query = new AS_Lotti_Testata_Query();

        query.AddWhereUguale("CodiceDitta", par_CodiceDitta);
        query.AddOrderByDesc("Codice");

        if (tipoFiltroCodice.ToString().ToLower() != "NessunFiltro".ToLower())
        {
            query.GetType().GetMethod(tipoFiltroCodice.ToString()).Invoke(query, new object[] { "CodDescrittivo", codice });
        }
        if (tipoFiltroStato.ToString().ToLower() != "NessunFiltro".ToLower() && !String.IsNullOrEmpty(Stato.ToString().Trim()))
        {
            query.GetType().GetMethod(tipoFiltroStato.ToString()).Invoke(query, new object[] { "Stato", Stato });
        }
        if (tipoFiltroStatoConservazione.ToString().ToLower() != "NessunFiltro".ToLower() && !String.IsNullOrEmpty(StatoConservazione.ToString().Trim()))
        {
            query.GetType().GetMethod(tipoFiltroStatoConservazione.ToString()).Invoke(query, new object[] { "PDA_Stato", StatoConservazione });
        }
        if (tipoFiltroStatoWS.ToString().ToLower() != "NessunFiltro".ToLower() && !String.IsNullOrEmpty(StatoWS.ToString().Trim()))
        {
            query.GetType().GetMethod(tipoFiltroStatoWS.ToString()).Invoke(query, new object[] { "StatoDocEasy", StatoWS });
        }
        if (tipoFiltroTipoDocumento.ToString().ToLower() != "NessunFiltro".ToLower() && !String.IsNullOrEmpty(TipoDocumento.ToString().Trim()))
        {
            query.GetType().GetMethod(tipoFiltroTipoDocumento.ToString()).Invoke(query, new object[] { "TipoDocumento", TipoDocumento });
        }

        if (tipoFiltroDittaImpronta.ToString().ToLower() != "NessunFiltro".ToLower() && !String.IsNullOrEmpty(DittaImpronta.ToString().Trim()))
        {
            query.GetType().GetMethod(tipoFiltroDittaImpronta.ToString()).Invoke(query, new object[] { "CodiceAnagraficaDittaImprontaInf", DittaImpronta });
        }
        if (tipoFiltroClasse.ToString().ToLower() != "NessunFiltro".ToLower() && !String.IsNullOrEmpty(Classe.ToString().Trim()))
        {
            query.GetType().GetMethod(tipoFiltroClasse.ToString()).Invoke(query, new object[] { "ClasseRaggruppamento", Classe });
        }
        if (tipoFiltroAnno.ToString().ToLower() != "NessunFiltro".ToLower() && !String.IsNullOrEmpty(Anno.ToString().Trim()))
        {
            MethodInfo method = query.GetType().GetMethod(tipoFiltroAnno.ToString());
            if (AnnoA !=null & tipoFiltroAnno.ToString().ToLower() == "AddWhereBetween".ToLower())            
                method.Invoke(query, new object[] { "AnnoImpostaImprontaInf", Anno, AnnoA });
            else
                method.Invoke(query, new object[] { "AnnoImpostaImprontaInf", Anno });
        }
        if (tipoFiltroDataCreazione.ToString().ToLower() != "NessunFiltro".ToLower() && !String.IsNullOrEmpty(DataCreazione.ToString().Trim()))
        {
            MethodInfo method = query.GetType().GetMethod(tipoFiltroDataCreazione.ToString());
            if (DataCreazioneA != null & tipoFiltroDataCreazione.ToString().ToLower() == "AddWhereBetween".ToLower())
                method.Invoke(query, new object[] { "DataCreazione", DataCreazione, DataCreazioneA });
            else
                method.Invoke(query, new object[] { "DataCreazione", DataCreazione });
        }
        if (tipoFiltroDataFirma.ToString().ToLower() != "NessunFiltro".ToLower() && !String.IsNullOrEmpty(DataFirma.ToString().Trim()))
        {
            MethodInfo method = query.GetType().GetMethod(tipoFiltroDataFirma.ToString());
            if (DataFirmaA != null & tipoFiltroDataFirma.ToString().ToLower() == "AddWhereBetween".ToLower())
                method.Invoke(query, new object[] { "DataFirma", DataFirma, DataFirmaA });
            else
                method.Invoke(query, new object[] { "DataFirma", DataFirma });
        }
        if (tipoFiltroDataChiusura.ToString().ToLower() != "NessunFiltro".ToLower() && !String.IsNullOrEmpty(DataChiusura.ToString().Trim()))
        {
           
            MethodInfo method = query.GetType().GetMethod(tipoFiltroDataChiusura.ToString());
            if (ChiusuraA != null & tipoFiltroDataChiusura.ToString().ToLower() == "AddWhereBetween".ToLower())
                method.Invoke(query, new object[] { "DataChiusura", DataChiusura, ChiusuraA });
            else
                method.Invoke(query, new object[] { "DataChiusura", DataChiusura });
        }

        return query.GetCollection();
    }
    public static List<string> GetTipiWS()
    {
        DataTable dt = TnetSql.ExecuteReader(new SqlCommand("SELECT distinct     StatoDocEasy     FROM [AS_Lotti_Testata]   where StatoDocEasy is not null "));
        List<string> lTipi = new List<string>();
        if (dt != null && dt.Rows.Count > 0)
        {
            lTipi = dt.AsEnumerable().Select(x => x[0].ToString()).ToList();
        }
        return lTipi;
    }

    public static void UpdateStatoFenberiaIniziale(object par_ID_LavorazioneFenberia, object par_StatoFenberia, object par_codiceLotto)
    {
        DataTable dt = TnetSql.ExecuteReader(@" SELECT column_name        FROM INFORMATION_SCHEMA.columns        WHERE table_name = 'AS_Lotti_Testata'            AND column_name = 'StatoFenberia'");

        if (dt == null || dt.Rows.Count == 0)
            return;
        SqlCommand cmd = new SqlCommand("Update AS_Lotti_Testata set ID_LavorazioneFenberia = @ID_LavorazioneFenberia , StatoFenberia= @StatoFenberia , RdVFenberia=null where codice = @Codice");
        cmd.Parameters.Add(new SqlParameter("@ID_LavorazioneFenberia", par_ID_LavorazioneFenberia ?? System.DBNull.Value));
        cmd.Parameters.Add(new SqlParameter("@StatoFenberia", Convert.ToString(par_StatoFenberia)));
        cmd.Parameters.Add(new SqlParameter("@Codice", par_codiceLotto ?? System.DBNull.Value));
        TnetSql.ExecuteNonQuery(cmd);

    }
    public static void UpdateStatoFenberia(object par_StatoFenberia, object par_codiceLotto)
    {
        DataTable dt = TnetSql.ExecuteReader(@" SELECT column_name        FROM INFORMATION_SCHEMA.columns        WHERE table_name = 'AS_Lotti_Testata'            AND column_name = 'StatoFenberia'");

        if (dt == null || dt.Rows.Count == 0)
            return;
        SqlCommand cmd = new SqlCommand("Update AS_Lotti_Testata set  StatoFenberia= @StatoFenberia  where codice = @Codice");
        cmd.Parameters.Add(new SqlParameter("@StatoFenberia", Convert.ToString(par_StatoFenberia)));
        cmd.Parameters.Add(new SqlParameter("@Codice", par_codiceLotto ?? System.DBNull.Value));
        TnetSql.ExecuteNonQuery(cmd);

    }
    public static void UpdateRdVFenberia(object par_RdVFenberia, object par_codiceLotto)
    {
        DataTable dt = TnetSql.ExecuteReader(@" SELECT column_name        FROM INFORMATION_SCHEMA.columns        WHERE table_name = 'AS_Lotti_Testata'            AND column_name = 'RdVFenberia'");

        if (dt == null || dt.Rows.Count == 0)
            return;
        SqlCommand cmd = new SqlCommand("Update AS_Lotti_Testata set  RdVFenberia= @RdVFenberia  where codice = @Codice");
        SqlParameter parRdVFenberia = new SqlParameter("@RdVFenberia", Convert.ToString(par_RdVFenberia));
        parRdVFenberia.SqlDbType = SqlDbType.Text;
        cmd.Parameters.Add(parRdVFenberia);
        cmd.Parameters.Add(new SqlParameter("@Codice", par_codiceLotto ?? System.DBNull.Value));
        TnetSql.ExecuteNonQuery(cmd);

    }
    public static string GetRdVFenberia(object par_Codice)
    {
        DataTable dt = TnetSql.ExecuteReader(@" SELECT column_name        FROM INFORMATION_SCHEMA.columns        WHERE table_name = 'AS_Lotti_Testata'            AND column_name = 'RdVFenberia'");

        if (dt == null || dt.Rows.Count == 0)
            return "";
        SqlCommand cmd = new SqlCommand("select RdVFenberia from AS_Lotti_Testata   where codice = @Codice");
        cmd.Parameters.Add(new SqlParameter("@Codice", par_Codice.ToString()));
        dt = TnetSql.ExecuteReader(cmd);

        if (dt == null || dt.Rows.Count == 0)
            return "";
        return Convert.ToString(dt.Rows[0][0]);

    }
    public static string GetID_LavorazioneFenberia(object par_Codice)
    {
        DataTable dt = TnetSql.ExecuteReader(@" SELECT column_name        FROM INFORMATION_SCHEMA.columns        WHERE table_name = 'AS_Lotti_Testata'            AND column_name = 'ID_LavorazioneFenberia'");

        if (dt == null || dt.Rows.Count == 0)
            return "";
        SqlCommand cmd = new SqlCommand("select ID_LavorazioneFenberia from AS_Lotti_Testata   where codice = @Codice");
        cmd.Parameters.Add(new SqlParameter("@Codice", par_Codice.ToString()));
        dt = TnetSql.ExecuteReader(cmd);

        if (dt == null || dt.Rows.Count == 0)
            return "";
        return Convert.ToString(dt.Rows[0][0]);

    }
    public static string GetStatoFenberia(object par_Codice)
    {
        DataTable dt = TnetSql.ExecuteReader(@" SELECT column_name        FROM INFORMATION_SCHEMA.columns        WHERE table_name = 'AS_Lotti_Testata'            AND column_name = 'StatoFenberia'");

        if (dt == null || dt.Rows.Count == 0)
            return "";
        SqlCommand cmd = new SqlCommand("select StatoFenberia from AS_Lotti_Testata   where codice = @Codice");
        cmd.Parameters.Add(new SqlParameter("@Codice", par_Codice.ToString()));
        dt = TnetSql.ExecuteReader(cmd);

        if (dt == null || dt.Rows.Count == 0)
            return "";
        return Convert.ToString(dt.Rows[0][0]);

    }
    public static List<string> GetAnniLotti()
    {
        DataTable dt = TnetSql.ExecuteReader(new SqlCommand("SELECT distinct     AnnoImpostaImprontaInf     FROM [AS_Lotti_Testata]   where AnnoImpostaImprontaInf is not null order by  AnnoImpostaImprontaInf Desc"));
        List<string> lTipi = new List<string>();
        if (dt != null && dt.Rows.Count > 0)
        {
            lTipi = dt.AsEnumerable().Select(x => x[0].ToString()).ToList();
        }
        return lTipi;
    }

    
    static string GetDescrizioneLotto(string sDesc, int idPartenza)
    {
        string sdesc = sDesc + "_" + idPartenza.ToString();
        if (idPartenza < 100)
            sdesc = sDesc + "_" + idPartenza.ToString("D2");
        else
            sdesc = sDesc + "_" + idPartenza.ToString("D3");
        SqlCommand cmd = new SqlCommand("select * from  AS_Lotti_Testata where CodDescrittivo=@CodDescrittivo");
        cmd.Parameters.Add(new SqlParameter("@CodDescrittivo", sdesc));
        DataTable dt = TnetSql.ExecuteReader(cmd);
        if (dt == null || dt.Rows.Count == 0)
        {
            return sdesc;
        }

        return GetDescrizioneLotto(sDesc, idPartenza + 1);
    }
    public static bool SpezzaLotto(int codLottoOriginale, string DescLotto, int NumeroDocInLotto, ref string Errore)
    {
        List<int> lLottiDaEliminare = new List<int>();
        try
        {
            DataTable dt = TnetSql.ExecuteReader(@"SELECT DISTINCT   
                  AS_TipiDocumento_Corpo.CodCampo, 
                  AS_TipiDocumento_Corpo.ProgressivoNumerico, 
                  AS_TipiDocumento_Testata.Codice, 
                  AS_Lotti_Corpo.CodCategoria, 
                  TestataProspettiva.Descrizione, 
                  StrutturaProspettive.Nome,
  AS_CampiCategorie.CodCampoCategoria, 
  AS_CampiCategorie.CodCampoTipoDocumento
FROM            AS_TipiDocumento_Corpo INNER JOIN
                         AS_TipiDocumento_Testata ON AS_TipiDocumento_Corpo.CodTipoDocumento = AS_TipiDocumento_Testata.Codice 
						 INNER JOIN
                         AS_Lotti_Testata INNER JOIN
                         AS_Lotti_Corpo ON AS_Lotti_Testata.Codice = AS_Lotti_Corpo.CodLotto ON AS_TipiDocumento_Testata.Codice = AS_Lotti_Testata.TipoDocumento 
						 INNER JOIN
                         TestataProspettiva ON AS_Lotti_Corpo.CodCategoria = TestataProspettiva.Codice INNER JOIN
  AS_CampiCategorie ON AS_Lotti_Corpo.CodCategoria = AS_CampiCategorie.CodCategoria AND AS_TipiDocumento_Corpo.CodCampo = AS_CampiCategorie.CodCampoTipoDocumento INNER JOIN
                         StrutturaProspettive ON TestataProspettiva.Codice = StrutturaProspettive.CodScheda AND AS_CampiCategorie.CodCategoria = StrutturaProspettive.CodScheda AND 
						 AS_CampiCategorie.CodCampoCategoria = StrutturaProspettive.NumCampo
WHERE        (AS_Lotti_Testata.Codice = " + codLottoOriginale.ToString() + ") AND  ( (AS_TipiDocumento_Corpo.ProgressivoNumerico = N'S') OR "+@"
    (AS_TipiDocumento_Corpo.ProgressivoDataDa = N'S') OR (AS_TipiDocumento_Corpo.ProgressivoDataA = N'S'))");
            if (dt == null || dt.Rows.Count == 0)
            {
                Errore = "Attenzione non è stato possibile determinare il campo progressivo per il lotto";
                return false;
            }
            bool isProgressivoNumerico = (dt.Rows[0]["ProgressivoNumerico"].ToString().ToLower() == "S".ToLower());
            string query = "";
            bool first = true;
            foreach (DataRow dr1 in dt.Rows)
            {
                string TabellaProspettiva = "P_" + dr1["Descrizione"];
                string CampoProgressivo = "[" + dr1["Nome"] + "]";

                if (!first)
                {
                    query += " union ";
                }
                else
                {
                    first = false;
                }

                query += @" SELECT " + CampoProgressivo + @" as progressivo " + 
                      @" ,AS_Lotti_Corpo.*" +
                 @"  FROM   [" + TabellaProspettiva + @"]  tabCat INNER JOIN   AS_Lotti_Corpo ON tabCat.IdCampo = AS_Lotti_Corpo.CodCampo
  WHERE  (AS_Lotti_Corpo.CodLotto =  " + codLottoOriginale.ToString() + ")and CodCategoria=" + dr1["CodCategoria"];
            }
            query = "select * from (" + query + ") as A order by progressivo";

            DataTable dt1 = TnetSql.ExecuteReader(query);
            int Contatore = 0;
            int lottoIniziale = 0;

            if (dt1.Rows.Count < NumeroDocInLotto)
            {
                Errore = "Il  lotto  '"+DescLotto+"' contiene numero: "+ dt1.Rows.Count.ToString() + " documenti, non possibile creare dei lotti di "  + NumeroDocInLotto.ToString() + " documenti";
                return false;
            }
            int newLotto = 0;
            foreach (DataRow dr2 in dt1.Rows)
            {
                if (Contatore == 0)
                {
                    newLotto = 0;
                    lottoIniziale++;
                    string desc = GetDescrizioneLotto(DescLotto, lottoIniziale);
                    newLotto = GetMax() + 1;
                    SqlCommand cmdInsert = new SqlCommand(@"INSERT INTO [AS_Lotti_Testata]
  ([Codice],[CodiceDitta],[CodDescrittivo],[TipoDocumento],[ClasseRaggruppamento]
  ,[Stato]
  ,[DataCreazione],[DataChiusura],[DataFirma],[InizioProgressivo],[FineProgressivo],[InizioProgressivoData]
  ,[FineProgressivoData],[ValoreCampoRottura],[CodSupportoArchiviazioneMassa],[Note],[ValoreCampoRottura2]
  ,[SaltaControlliProgrConAltriLotti],[NomeXmlPerInvioASolrilin]
  ,[RespintoDaSolrilin]
  ,[AnnoImpostaImprontaInf],[CodiceAnagraficaDittaImprontaInf]
  ,[StatoDocEasy],[ScartiDocEasy]
  ,[SaltaControlliProgrInLotto]
  )
  SELECT " + newLotto + @",[CodiceDitta],@CodDescrittivo,[TipoDocumento],[ClasseRaggruppamento]
  ,[Stato]
  ,[DataCreazione],[DataChiusura],[DataFirma],[InizioProgressivo],[FineProgressivo],[InizioProgressivoData]
  ,[FineProgressivoData],[ValoreCampoRottura],[CodSupportoArchiviazioneMassa],[Note],[ValoreCampoRottura2]
  ,[SaltaControlliProgrConAltriLotti],[NomeXmlPerInvioASolrilin]
  ,[RespintoDaSolrilin]
  ,[AnnoImpostaImprontaInf],[CodiceAnagraficaDittaImprontaInf]
  ,[StatoDocEasy],[ScartiDocEasy]
  ,[SaltaControlliProgrInLotto]
  FROM [dbo].[AS_Lotti_Testata]
  where [Codice]=" + codLottoOriginale.ToString());
                    cmdInsert.Parameters.Add(new SqlParameter("@CodDescrittivo", desc));
                    TnetSql.ExecuteNonQuery(cmdInsert);
                    lLottiDaEliminare.Add(newLotto);
                    if (isProgressivoNumerico)
                    {
                        TnetSql.ExecuteNonQuery("update AS_Lotti_Testata set  InizioProgressivo=" + dr2["progressivo"] + ",FineProgressivo=0  where [Codice]=" + newLotto.ToString());
                    }
                    else
                    {
                        SqlCommand cmdInizio = new SqlCommand("update AS_Lotti_Testata set  InizioProgressivoData=@progressivo,FineProgressivoData='19000101' where [Codice]=" + newLotto.ToString());
                        cmdInizio.Parameters.Add(new SqlParameter("@progressivo", dr2["progressivo"]));
                        TnetSql.ExecuteNonQuery(cmdInizio);
                    }
                }
                TnetSql.ExecuteNonQuery(@"INSERT INTO [AS_Lotti_Corpo] ([CodLotto]
       ,  [CodCategoria]
        ,     [CodCampo]
         ,[RespintoDaSolrilin])
       VALUES
                (" + newLotto.ToString() + @"
       ," + dr2["CodCategoria"] + @"
       ," + dr2["CodCampo"] + @"
        ,'" + dr2["RespintoDaSolrilin"] + @"')");
                if (isProgressivoNumerico)
                {
                    TnetSql.ExecuteNonQuery("update AS_Lotti_Testata set  FineProgressivo=" + dr2["progressivo"] + " where [Codice]=" + newLotto.ToString());
                }
                else
                {
                    SqlCommand cmdFine = new SqlCommand("update AS_Lotti_Testata set FineProgressivoData=@progressivo where [Codice]=" + newLotto.ToString());
                    cmdFine.Parameters.Add(new SqlParameter("@progressivo", dr2["progressivo"]));
                    TnetSql.ExecuteNonQuery(cmdFine);
                }
                Contatore++;
                if (Contatore == NumeroDocInLotto)
                {
                    Contatore = 0;
                }
            }
            TnetSql.ExecuteNonQuery(@"Delete AS_Lotti_Corpo where CodLotto=" + codLottoOriginale.ToString());
           
        }
        catch (Exception ex)
        {

            ResetSpezzaLotti(lLottiDaEliminare);
            Errore = "Errore in fase di spezzamento lotti. Err: "+ex.ToString();
            return false;
        }
        try
        {
            TnetSql.ExecuteNonQuery(@"Delete AS_Lotti_Testata where Codice=" + codLottoOriginale.ToString());
            return true;
        }
        catch (Exception ex)
        {
            
            Errore = "Errore in fase di spezzamento lotti. I lotti spezzati sono stati creati e i documenti associati ai nuovi lotti. Cancellare manualmente il lotto originale. Err: " +ex.ToString();
            return false;
        }
       
    }

    static void ResetSpezzaLotti(List<int> lLottiDaEliminare)
    {
        foreach (int lotto in lLottiDaEliminare)
        {
            TnetSql.ExecuteNonQuery(@"Delete AS_Lotti_Corpo where CodLotto=" + lotto);
            TnetSql.ExecuteNonQuery(@"Delete AS_Lotti_Testata where Codice=" + lotto);
        }
    }

    public static List<int> GetAnnoImposta()
    {
        DataTable dt = TnetSql.ExecuteReader(@"  SELECT distinct AnnoImpostaImprontaInf 
FROM  AS_Lotti_Testata
where AnnoImpostaImprontaInf>= year(GETDATE())-1 ");
        if (dt != null && dt.Rows.Count > 0)
        {
            return dt.AsEnumerable().Select(row => Convert.ToInt32(row[0])).ToList();
        }
        return new List<int>();
    }
    public static DataTable GetLottiNonElborati(int Anno,string CodDitta)
    {
        SqlCommand cmd = new SqlCommand(@"SELECT     'false' AS Selezionato, AS_Lotti_Testata.Codice, AS_Lotti_Testata.CodDescrittivo AS Descrizione, AS_ClassiRaggruppamento.Descrizione AS DescrizioneClasse,
                       CASE AS_Lotti_Testata.Stato WHEN 'F' THEN 'FIRMATO' WHEN 'C' THEN 'CHIUSO' ELSE '-' END AS Stato, CONVERT(varchar, AS_Lotti_Testata.DataCreazione, 101) AS DataCreazione,
                       CONVERT(varchar, AS_Lotti_Testata.DataChiusura, 101) AS DataChiusura, CONVERT(varchar, AS_Lotti_Testata.DataFirma, 101) AS DataFirma,
                       AS_ImprontaInf_AnagrafiDitte.Descrizione AS DittaImpInf, AS_ImprontaInf_AnagrafiDitte.Codice AS CodiceDittaImpInf, AS_TipiDocumento_Testata.Descrizione AS TipoDocumento,
                       ISNULL(AS_TipiDocumento_Testata.Codice, N'-1') AS CodiceTipo, ISNULL(AS_ClassiRaggruppamento.Codice, N'-1') AS CodiceClasse, COUNT(AS_Lotti_Corpo.CodLotto) AS NumeroFile,
                       AS_TipiDocumento_Testata.TipoDocImprontaInf
FROM         AS_Lotti_Testata LEFT OUTER JOIN
                       AS_Lotti_Corpo ON AS_Lotti_Testata.Codice = AS_Lotti_Corpo.CodLotto LEFT OUTER JOIN
                       AS_TipiDocumento_Testata ON AS_Lotti_Testata.TipoDocumento = AS_TipiDocumento_Testata.Codice LEFT OUTER JOIN
                      AS_ImprontaInf_AnagrafiDitte ON AS_Lotti_Testata.CodiceAnagraficaDittaImprontaInf = AS_ImprontaInf_AnagrafiDitte.Codice LEFT OUTER JOIN
                       AS_ClassiRaggruppamento ON AS_Lotti_Testata.ClasseRaggruppamento = AS_ClassiRaggruppamento.Codice
WHERE     (AS_Lotti_Testata.AnnoImpostaImprontaInf = "+Anno+@") AND (AS_Lotti_Testata.RespintoDaSolrilin = 'N') AND (AS_Lotti_Testata.Stato IN ( 'F','C'))
                      AND (AS_Lotti_Testata.CodiceDitta = @CodDitta)
                      and
		              (
                           (AS_TipiDocumento_Testata.TipoDocImprontaInf<>13)  
		          or (AS_Lotti_Testata.AnnoImpostaImprontaInf=year(GETDATE()))
                       or( AS_Lotti_Testata.AnnoImpostaImprontaInf=(year(GETDATE())-1) and   MONTH(GETDATE())<=9)
                  )
GROUP BY AS_Lotti_Testata.Codice, AS_Lotti_Testata.CodDescrittivo, AS_ClassiRaggruppamento.Descrizione,
                      AS_Lotti_Testata.Stato, AS_Lotti_Testata.DataCreazione, AS_Lotti_Testata.DataChiusura, 
                      AS_Lotti_Testata.DataFirma, AS_ImprontaInf_AnagrafiDitte.Descrizione, AS_ImprontaInf_AnagrafiDitte.Codice,
                      AS_TipiDocumento_Testata.Descrizione, AS_TipiDocumento_Testata.Codice,
                      AS_ClassiRaggruppamento.Codice, AS_TipiDocumento_Testata.TipoDocImprontaInf,
 AS_TipiDocumento_Testata.TipoDocImprontaInf ");
        cmd.Parameters.Add(new SqlParameter("@CodDitta", CodDitta ?? ""));
        return TnetSql.ExecuteReader(cmd);
    }
        
    public static int GetMax()
    {
        return Convert.ToInt32(TnetSql.ExecuteReader(@" SELECT  isnull(max(codice),0) AS massimo FROM  AS_Lotti_Testata ").Rows[0].Field<int>(0).ToString());
    }
 
    public static bool ChekcodDescrittivoUnivoco(object par_CodDescrittivo, object par_Codice)
    {
    	AS_Lotti_Testata_Query query = new AS_Lotti_Testata_Query();

        //colonne del campo where
        query.AddWhereUguale("CodDescrittivo", par_CodDescrittivo);
        if (par_Codice != null)
        {
            //colonne del campo where
            query.AddWhereDiverso("Codice", par_Codice);
        }
        AS_Lotti_Testata_Collection coll;

        coll = query.GetCollection();

        return coll.Count == 0;
    }

    public static bool bCodClasseRaggruppamentoUtilizzato(object par_CodClasseRaggruppamento)
    {
        AS_Lotti_Testata_Query query = new AS_Lotti_Testata_Query();
        //colonne del campo where
        query.AddWhereUguale("ClasseRaggruppamento",par_CodClasseRaggruppamento);
        AS_Lotti_Testata_Collection coll;
        coll = query.GetCollection();
        return coll.Count != 0;
    }

    public static bool CheckLottoApertoValido(object par_Codice,object par_TipoDocumento, object par_ClasseRaggruppamento,object par_CodiceDitta)
    {
        AS_Lotti_Testata_Query query = new AS_Lotti_Testata_Query();

        //colonne del campo where
        if (par_Codice != null)
        {
            //colonne del campo where
            query.AddWhereDiverso("Codice", par_Codice);
        }
        query.AddWhereUguale("TipoDocumento",par_TipoDocumento);
        query.AddWhereUguale("ClasseRaggruppamento", par_ClasseRaggruppamento);
        query.AddWhereUguale("Stato","A");
        query.AddWhereUguale("CodiceDitta", par_CodiceDitta);


        AS_Lotti_Testata_Collection coll;

        coll = query.GetCollection();
        return coll.Count == 0;

    }
    public static string GetStatoLotto(object par_Codice)
    {
        string stato = "A";
        AS_Lotti_Testata_Query query = new AS_Lotti_Testata_Query();
        if (par_Codice != null)
        {
            //colonne del campo where
            query.AddWhereUguale("Codice", par_Codice);
            AS_Lotti_Testata_Collection coll;

            coll = query.GetCollection();
            if (coll.Count > 0)
            {
                stato = coll[0].Stato;
            }

        }
        return stato;
    }


    public static AS_Lotti_Testata_Collection GetByCodiceDitta(object par_CodiceAnagraficaDittaImprontaInf)
    {
        AS_Lotti_Testata_Query query = new AS_Lotti_Testata_Query();
        //colonne del campo where
        query.AddWhereUguale("CodiceAnagraficaDittaImprontaInf", par_CodiceAnagraficaDittaImprontaInf);
        return query.GetCollection();
    }

    public static AS_Lotti_Testata_Collection GetByCodiceDittaBusiness(object par_CodiceDitta)
    {
        AS_Lotti_Testata_Query query = new AS_Lotti_Testata_Query();
        //colonne del campo where
        query.AddWhereUguale("CodiceDitta", par_CodiceDitta);
        return query.GetCollection();
    }

    public static AS_Lotti_Testata_Collection GetByCodiceDittaBusiness(object par_CodiceDitta, object par_stato)
    {
        AS_Lotti_Testata_Query query = new AS_Lotti_Testata_Query();
        //colonne del campo where
        query.AddWhereUguale("CodiceDitta", par_CodiceDitta);
        query.AddWhereUguale("Stato", par_stato);
        return query.GetCollection();
    }

    public static AS_Lotti_Testata_Collection GetFirmatiNonRiversati()
    {
        AS_Lotti_Testata_Query query = new AS_Lotti_Testata_Query();
        //colonne del campo where
        query.AddWhereUguale("Stato", "F");
        query.AddWhereUguale("PDA_Stato", "");
        query.AddOrderBy("CodiceDitta");
        return query.GetCollection();
    }


    public static AS_Lotti_Testata_Collection GetAllCollection(object par_CodiceDitta)
    {
        AS_Lotti_Testata_Query query = new AS_Lotti_Testata_Query();

        query.AddWhereUguale("CodiceDitta", par_CodiceDitta);
        query.AddOrderByDesc("Codice");

        return query.GetCollection();
    }
    public static AS_Lotti_Testata_Collection GetbyFiltroCodLotti(object par_CodiceDitta, string par_FiltroIn)
    {
        string[] TabAppoggio = par_FiltroIn.Split(',');
        AS_Lotti_Testata_Query query = new AS_Lotti_Testata_Query();

        query.AddWhereUguale("CodiceDitta", par_CodiceDitta);
        //colonne del campo where
        query.AddWhereIn("Codice", TabAppoggio);
        return query.GetCollection();
    }
    public static AS_Lotti_Testata_Collection GetbyCodDescrittivo(object par_CodiceDitta, string par_CodDescrittivo)
    {
        AS_Lotti_Testata_Query query = new AS_Lotti_Testata_Query();

        query.AddWhereUguale("CodiceDitta", par_CodiceDitta);
        query.AddWhereUguale("CodDescrittivo", par_CodDescrittivo);

        return query.GetCollection();
    }

    public static AS_Lotti_Testata_Collection GetAllFirmatiOrArchiviati(object par_CodiceDitta)
    {
        AS_Lotti_Testata_Query query = new AS_Lotti_Testata_Query();

        query.AddWhereUguale("CodiceDitta", par_CodiceDitta);
        //colonne del campo where
        string sWhere = "(Stato='F' or PDA_Stato='PacchettoArchiviato' )"; 
        query.AddWhereSql(sWhere);
        return query.GetCollection();
    }

    public static AS_Lotti_Testata_Collection GetAllCollection(object par_CodiceDitta, string par_Stato)
    {
        AS_Lotti_Testata_Query query = new AS_Lotti_Testata_Query();

        query.AddWhereUguale("CodiceDitta", par_CodiceDitta);
        query.AddWhereUguale("Stato", par_Stato);

        return query.GetCollection();
    }

    


    public static AS_Lotti_Testata GetPrecedente(object par_CodiceDitta, object par_TipoDocumento, object parClasseRaggruppamento, object parCodice, Boolean AddValoreRottura1, object parValoreCampoRottura, Boolean AddValoreRottura2, object parValoreCampoRottura2)
    {
        AS_Lotti_Testata_Query query = new AS_Lotti_Testata_Query();

        query.AddWhereUguale("CodiceDitta", par_CodiceDitta);
        query.AddWhereIn("Stato", new object[] { "C", "F" });
        query.AddWhereUguale("TipoDocumento", par_TipoDocumento);
        query.AddWhereUguale("ClasseRaggruppamento", parClasseRaggruppamento);
        query.AddWhereMinore("Codice", parCodice);
        if (AddValoreRottura1)
        {
            query.AddWhereUguale("ValoreCampoRottura", parValoreCampoRottura);
        }
        if (AddValoreRottura2)
        {
            query.AddWhereUguale("ValoreCampoRottura2", parValoreCampoRottura2);
        }
        query.AddOrderByDesc("Codice");

        AS_Lotti_Testata_Collection coll;

        coll = query.GetCollection();

        if (coll.Count > 0)
        {
            return coll[0];
        }
        else
        {
            return null;
        }
    }

    public static AS_Lotti_Testata GetSuccessivo(object par_CodiceDitta, object par_TipoDocumento, object parClasseRaggruppamento, object parCodice, Boolean AddValoreRottura1, object parValoreCampoRottura, Boolean AddValoreRottura2, object parValoreCampoRottura2)
    {
        AS_Lotti_Testata_Query query = new AS_Lotti_Testata_Query();

        query.AddWhereUguale("CodiceDitta", par_CodiceDitta);
        query.AddWhereIn("Stato", new object[] { "C", "F" });
        query.AddWhereUguale("TipoDocumento", par_TipoDocumento);
        query.AddWhereUguale("ClasseRaggruppamento", parClasseRaggruppamento);
        query.AddWhereMaggiore("Codice", parCodice);
        if (AddValoreRottura1)
        {
            query.AddWhereUguale("ValoreCampoRottura", parValoreCampoRottura);
        }
        if (AddValoreRottura2)
        {
            query.AddWhereUguale("ValoreCampoRottura2", parValoreCampoRottura2);
        }
        query.AddOrderBy("Codice");

        AS_Lotti_Testata_Collection coll;

        coll = query.GetCollection();

        if (coll.Count > 0)
        {
            return coll[0];
        }
        else
        {
            return null;
        }
    }

    public static AS_Lotti_Testata GetByTipoDocumentoClasseRagg(object par_CodiceDitta, object par_TipoDocumento, object parClasseRaggruppamento)
    {
        AS_Lotti_Testata_Query query = new AS_Lotti_Testata_Query();

        query.AddWhereUguale("CodiceDitta", par_CodiceDitta);
        query.AddWhereUguale("Stato", "A");
        query.AddWhereUguale("TipoDocumento", par_TipoDocumento);
        query.AddWhereUguale("ClasseRaggruppamento", parClasseRaggruppamento);


        AS_Lotti_Testata_Collection coll;

        coll = query.GetCollection();

        if (coll.Count > 0)
        {
            return coll[0];
        }
        else
        {
            return null;
        }
    }

    public int DeleteCascate()
    {
        try
        {
            TnetSqlCommandCollection LCmd = new TnetSqlCommandCollection();
            SqlCommand cmd = new SqlCommand();
            SqlParameter Codice;
            if(this._Codice == null)
            {
                Codice = new SqlParameter("@Codice",System.DBNull.Value);
            }
            else
            {
                Codice = new SqlParameter("@Codice",this._Codice);
            }
            Codice.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(Codice);
            cmd.CommandText = "DELETE AS_Lotti_Corpo WHERE CodLotto = @Codice"; 
            LCmd.AddCommand(cmd);

            SqlCommand cmd1 = new SqlCommand();
            SqlParameter Codice1;
            if(this._Codice == null)
            {
                Codice1 = new SqlParameter("@Codice",System.DBNull.Value);
            }
            else
            {
                Codice1 = new SqlParameter("@Codice",this._Codice);
            }
            Codice.SqlDbType = SqlDbType.Int;
            cmd1.Parameters.Add(Codice1);
            cmd1.CommandText = "DELETE AS_DirittiLotti WHERE CodiceLotto = @Codice"; 
            LCmd.AddCommand(cmd1);

            SqlCommand cmd2 = this.GetDeleteCommand();
            LCmd.AddCommand(cmd2);

            TnetSql.ExecuteTransaction(LCmd);

            return 1;
        }
        catch (Exception )
        {
            return -1;
        }
    }

    public static bool ControlloLottiFirmatiPerGenerazImprontaInformatica(
        int annoFiscale,
        string codiceDitta,
        string codAnagrafeDittaImprInf,
        ref bool bTuttiLottiFirmati)
    {
        bTuttiLottiFirmati = false;

        AS_Lotti_Testata_Query query = new AS_Lotti_Testata_Query();

        query.AddWhereUguale("CodiceDitta", codiceDitta);
        query.AddWhereUguale("AnnoImpostaImprontaInf", annoFiscale);
        query.AddWhereDiverso("Stato", "F");
        query.AddWhereUguale("CodiceAnagraficaDittaImprontaInf", codAnagrafeDittaImprInf);

        AS_Lotti_Testata_Collection ColLotti = query.GetCollection();
        if (ColLotti.Count == 0)
        {
            bTuttiLottiFirmati = true;
        }

        return true;

    }

    public static bool VerificaEsistenzaLottiConCodiceAnagrafeDittaImprInfBlank(
        int annoFiscale,
        string codiceDitta,
        ref bool bLottiSenzaAnagraficaDittaEsistenti)
    {
        bLottiSenzaAnagraficaDittaEsistenti = false;

        AS_Lotti_Testata_Query query = new AS_Lotti_Testata_Query();

        query.AddWhereUguale("CodiceDitta", codiceDitta);
        query.AddWhereUguale("AnnoImpostaImprontaInf", annoFiscale);
        query.AddWhereUguale("CodiceAnagraficaDittaImprontaInf", "");

        AS_Lotti_Testata_Collection ColLotti = query.GetCollection();
        if (ColLotti != null && ColLotti.Count > 0)
        {
            bLottiSenzaAnagraficaDittaEsistenti = true;
        }

        return true;

    }

    public static AS_Lotti_Testata_Collection GetListaLottiPerGenerazImprontaInformatica(
        int annoFiscale, 
        string par_CodiceDitta,
        string codAnagrafeDittaImprInf)
    {
        AS_Lotti_Testata_Query query = new AS_Lotti_Testata_Query();

        query.AddWhereUguale("CodiceDitta", par_CodiceDitta);
        query.AddWhereUguale("Stato", "F");
        query.AddWhereUguale("AnnoImpostaImprontaInf", annoFiscale);
        query.AddWhereUguale("CodiceAnagraficaDittaImprontaInf", codAnagrafeDittaImprInf);

        return query.GetCollection();
    }

    public static List<int> GetCategorieLottiDiUnaTipologiaImprontaInformatica(
        int annoImpostaImprontaInf, 
        string codiceDitta, 
        string codiceAnagraficaDittaImprontaInf, 
        int tipoDocImprontaInf)
    {
        SqlCommand cmd = new SqlCommand(
    @"SELECT DISTINCT CodCategoria 
            FROM AS_Lotti_Testata AS L_TESTA INNER JOIN AS_TipiDocumento_Testata AS TIP_DOC 
                    ON L_TESTA.TipoDocumento = TIP_DOC.Codice 
                JOIN AS_Lotti_Corpo AS L_CORPO 
                    ON L_TESTA.Codice = L_CORPO.CodLotto 
            WHERE L_TESTA.AnnoImpostaImprontaInf=@AnnoImpostaImprontaInf
                 AND L_TESTA.CodiceDitta=@CodiceDitta
                 AND L_TESTA.Stato='F'
                 AND L_TESTA.CodiceAnagraficaDittaImprontaInf=@CodiceAnagraficaDittaImprontaInf
                 AND TIP_DOC.TipoDocImprontaInf=@TipoDocImprontaInf"
            );

        SqlParameter parAnnoImpostaImprontaInf = new SqlParameter("@AnnoImpostaImprontaInf", annoImpostaImprontaInf);
        parAnnoImpostaImprontaInf.SqlDbType = SqlDbType.Int;
        cmd.Parameters.Add(parAnnoImpostaImprontaInf);

        SqlParameter parCodiceDitta = new SqlParameter("@CodiceDitta", codiceDitta);
        parCodiceDitta.SqlDbType = SqlDbType.VarChar;
        cmd.Parameters.Add(parCodiceDitta);

        SqlParameter parCodiceAnagraficaDittaImprontaInf = new SqlParameter("@CodiceAnagraficaDittaImprontaInf", codiceAnagraficaDittaImprontaInf);
        parCodiceAnagraficaDittaImprontaInf.SqlDbType = SqlDbType.VarChar;
        cmd.Parameters.Add(parCodiceAnagraficaDittaImprontaInf);

        SqlParameter parTipoDocImprontaInf = new SqlParameter("@TipoDocImprontaInf", tipoDocImprontaInf);
        parTipoDocImprontaInf.SqlDbType = SqlDbType.Int;
        cmd.Parameters.Add(parTipoDocImprontaInf);

        DataTable dt = TnetSql.ExecuteReader(cmd);
        if (dt != null)
        {
            List<int> categorie = new List<int>();
            foreach (DataRow r in dt.Rows)
            {
                categorie.Add(Convert.ToInt32(r[0]));
            }
            return categorie;
        }
        return null;
    }
    /// <summary>
    /// Controlla che ci siano file non firmati nel lotto
    /// </summary>
    public static bool chekFileNonFirmatiLotti(int codLotto, ref string Errore)
    {

        SqlCommand cmd = new SqlCommand(
   @"SELECT DISTINCT CodCategoria 
            FROM AS_Lotti_Corpo             WHERE CodLotto =@CodLotto"
           );
        SqlParameter parCodLotto = new SqlParameter("@CodLotto", codLotto);
        parCodLotto.SqlDbType = SqlDbType.Int;
        cmd.Parameters.Add(parCodLotto);
        DataTable dtCategorie = TnetSql.ExecuteReader(cmd);
        if (dtCategorie == null || dtCategorie.Rows.Count == 0)
        {
            Errore = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.LottoErrato, new string[] { codLotto.ToString() });
            return false;
        }
        
        foreach (DataRow dr in dtCategorie.Rows)
        {
            TestataProspettiva tp = TestataProspettiva.GetByPk( dr["CodCategoria"]);
            int codCategoria = Convert.ToInt32(dr["CodCategoria"]);
            string Tabella = "[" + ClsStrutture.Prefisso.Documenti + tp.Descrizione + "]";
            
            SqlCommand cmd1 = new SqlCommand(
       @" SELECT        " + Tabella + ".IdCampo " +
@"  FROM    AS_Lotti_Testata INNER JOIN " + Tabella +
@" ON AS_Lotti_Testata.CodiceDitta = " + Tabella + @".CodiceDitta " +
@" INNER JOIN AS_Lotti_Corpo ON AS_Lotti_Testata.Codice = AS_Lotti_Corpo.CodLotto " +
 @" AND " + Tabella + @".IdCampo = AS_Lotti_Corpo.CodCampo " +
"WHERE     " + Tabella + @".FirmaDigitale='N' and " +
           @"  (AS_Lotti_Testata.Codice = @codiceLotto) " +
           @" AND (AS_Lotti_Corpo.CodCategoria =@codiceCategoria)"
               );
            SqlParameter par1_CodLotto = new SqlParameter("@codiceLotto", codLotto);
            par1_CodLotto.SqlDbType = SqlDbType.Int;
            cmd1.Parameters.Add(par1_CodLotto);
            SqlParameter par1_CodCategoria = new SqlParameter("@codiceCategoria", codCategoria);
            par1_CodCategoria.SqlDbType = SqlDbType.Int;
            cmd1.Parameters.Add(par1_CodCategoria);
            DataTable dt = TnetSql.ExecuteReader(cmd1);
            if (dt != null && dt.Rows.Count > 0)
            {
                Errore = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.FileNonFirmatinelLotto, new string[] { codLotto.ToString() });
                return false;
            }

        }

        return true;
    }

    public static DateTime ControlloDataUltimaModifica(object par_CodDescrittivo)
    {
        AS_Lotti_Testata_Query query = new AS_Lotti_Testata_Query();

        //colonne del campo where
        query.AddWhereUguale("CodDescrittivo", par_CodDescrittivo);

        AS_Lotti_Testata_Collection coll;

        coll = query.GetCollection();

        if (coll.Count > 0)
        {
            if (coll[0].DataUltimaModifica != null)
                return Convert.ToDateTime(coll[0].DataUltimaModifica);
        }
        return DateTime.Parse("01/01/1900");
    }

#region nested type

    ///<summary>
    ///Definisce i nomi delle colonne per <see cref="AS_Lotti_Testata"/>
    ///</summary>
    public struct Columns
    {
        ///<summary>
        ///<c>public const string Codice =  "Codice"</c>
        ///</summary>
        public const string Codice = "Codice";

        ///<summary>
        ///<c>public const string CodiceDitta =  "CodiceDitta"</c>
        ///</summary>
        public const string CodiceDitta = "CodiceDitta";

        ///<summary>
        ///<c>public const string CodDescrittivo =  "CodDescrittivo"</c>
        ///</summary>
        public const string CodDescrittivo = "CodDescrittivo";

        ///<summary>
        ///<c>public const string TipoDocumento =  "TipoDocumento"</c>
        ///</summary>
        public const string TipoDocumento = "TipoDocumento";

        ///<summary>
        ///<c>public const string ClasseRaggruppamento =  "ClasseRaggruppamento"</c>
        ///</summary>
        public const string ClasseRaggruppamento = "ClasseRaggruppamento";

        ///<summary>
        ///<c>public const string Stato =  "Stato"</c>
        ///</summary>
        public const string Stato = "Stato";

        ///<summary>
        ///<c>public const string DataCreazione =  "DataCreazione"</c>
        ///</summary>
        public const string DataCreazione = "DataCreazione";

        ///<summary>
        ///<c>public const string DataChiusura =  "DataChiusura"</c>
        ///</summary>
        public const string DataChiusura = "DataChiusura";

        ///<summary>
        ///<c>public const string DataFirma =  "DataFirma"</c>
        ///</summary>
        public const string DataFirma = "DataFirma";

        ///<summary>
        ///<c>public const string InizioProgressivo =  "InizioProgressivo"</c>
        ///</summary>
        public const string InizioProgressivo = "InizioProgressivo";

        ///<summary>
        ///<c>public const string FineProgressivo =  "FineProgressivo"</c>
        ///</summary>
        public const string FineProgressivo = "FineProgressivo";

        ///<summary>
        ///<c>public const string InizioProgressivoData =  "InizioProgressivoData"</c>
        ///</summary>
        public const string InizioProgressivoData = "InizioProgressivoData";

        ///<summary>
        ///<c>public const string FineProgressivoData =  "FineProgressivoData"</c>
        ///</summary>
        public const string FineProgressivoData = "FineProgressivoData";

        ///<summary>
        ///<c>public const string ValoreCampoRottura =  "ValoreCampoRottura"</c>
        ///</summary>
        public const string ValoreCampoRottura = "ValoreCampoRottura";

        ///<summary>
        ///<c>public const string CodSupportoArchiviazioneMassa =  "CodSupportoArchiviazioneMassa"</c>
        ///</summary>
        public const string CodSupportoArchiviazioneMassa = "CodSupportoArchiviazioneMassa";

        ///<summary>
        ///<c>public const string Note =  "Note"</c>
        ///</summary>
        public const string Note = "Note";

        ///<summary>
        ///<c>public const string ValoreCampoRottura2 =  "ValoreCampoRottura2"</c>
        ///</summary>
        public const string ValoreCampoRottura2 = "ValoreCampoRottura2";

        ///<summary>
        ///<c>public const string SaltaControlliProgrConAltriLotti =  "SaltaControlliProgrConAltriLotti"</c>
        ///</summary>
        public const string SaltaControlliProgrConAltriLotti = "SaltaControlliProgrConAltriLotti";

        ///<summary>
        ///<c>public const string NomeXmlPerInvioASolrilin =  "NomeXmlPerInvioASolrilin"</c>
        ///</summary>
        public const string NomeXmlPerInvioASolrilin = "NomeXmlPerInvioASolrilin";

        ///<summary>
        ///<c>public const string RespintoDaSolrilin =  "RespintoDaSolrilin"</c>
        ///</summary>
        public const string RespintoDaSolrilin = "RespintoDaSolrilin";

        ///<summary>
        ///<c>public const string AnnoImpostaImprontaInf =  "AnnoImpostaImprontaInf"</c>
        ///</summary>
        public const string AnnoImpostaImprontaInf = "AnnoImpostaImprontaInf";

        ///<summary>
        ///<c>public const string CodiceAnagraficaDittaImprontaInf =  "CodiceAnagraficaDittaImprontaInf"</c>
        ///</summary>
        public const string CodiceAnagraficaDittaImprontaInf = "CodiceAnagraficaDittaImprontaInf";

        ///<summary>
        ///<c>public const string SaltaControlliProgrInLotto =  "SaltaControlliProgrInLotto"</c>
        ///</summary>
        public const string SaltaControlliProgrInLotto = "SaltaControlliProgrInLotto";

        ///<summary>
        ///<c>public const string StatoDocEasy =  "StatoDocEasy"</c>
        ///</summary>
        public const string StatoDocEasy = "StatoDocEasy";

        ///<summary>
        ///<c>public const string ScartiDocEasy =  "ScartiDocEasy"</c>
        ///</summary>
        public const string ScartiDocEasy = "ScartiDocEasy";

        ///<summary>
        ///<c>public const string Storicizzato =  "Storicizzato"</c>
        ///</summary>
        public const string Storicizzato = "Storicizzato";

        ///<summary>
        ///<c>public const string CodiceBackup =  "CodiceBackup"</c>
        ///</summary>
        public const string CodiceBackup = "CodiceBackup";

        ///<summary>
        ///<c>public const string PDV_Codice =  "PDV_Codice"</c>
        ///</summary>
        public const string PDV_Codice = "PDV_Codice";

        ///<summary>
        ///<c>public const string PDV_VersioneSoftware =  "PDV_VersioneSoftware"</c>
        ///</summary>
        public const string PDV_VersioneSoftware = "PDV_VersioneSoftware";

        ///<summary>
        ///<c>public const string PDV_ProduttoreSoftware =  "PDV_ProduttoreSoftware"</c>
        ///</summary>
        public const string PDV_ProduttoreSoftware = "PDV_ProduttoreSoftware";

        ///<summary>
        ///<c>public const string PDV_DataCreazione =  "PDV_DataCreazione"</c>
        ///</summary>
        public const string PDV_DataCreazione = "PDV_DataCreazione";

        ///<summary>
        ///<c>public const string PDV_Stato =  "PDV_Stato"</c>
        ///</summary>
        public const string PDV_Stato = "PDV_Stato";

        ///<summary>
        ///<c>public const string PDV_utente =  "PDV_utente"</c>
        ///</summary>
        public const string PDV_utente = "PDV_utente";

        ///<summary>
        ///<c>public const string PDV_Produttore_Nome =  "PDV_Produttore_Nome"</c>
        ///</summary>
        public const string PDV_Produttore_Nome = "PDV_Produttore_Nome";

        ///<summary>
        ///<c>public const string PDV_Produttore_CodFiscale =  "PDV_Produttore_CodFiscale"</c>
        ///</summary>
        public const string PDV_Produttore_CodFiscale = "PDV_Produttore_CodFiscale";

        ///<summary>
        ///<c>public const string PDV_Destinatario_Nome =  "PDV_Destinatario_Nome"</c>
        ///</summary>
        public const string PDV_Destinatario_Nome = "PDV_Destinatario_Nome";

        ///<summary>
        ///<c>public const string PDV_Destinatario_CodFiscale =  "PDV_Destinatario_CodFiscale"</c>
        ///</summary>
        public const string PDV_Destinatario_CodFiscale = "PDV_Destinatario_CodFiscale";

        ///<summary>
        ///<c>public const string PDA_Codice =  "PDA_Codice"</c>
        ///</summary>
        public const string PDA_Codice = "PDA_Codice";

        ///<summary>
        ///<c>public const string PDA_VersioneSoftware =  "PDA_VersioneSoftware"</c>
        ///</summary>
        public const string PDA_VersioneSoftware = "PDA_VersioneSoftware";

        ///<summary>
        ///<c>public const string PDA_ProduttoreSoftware =  "PDA_ProduttoreSoftware"</c>
        ///</summary>
        public const string PDA_ProduttoreSoftware = "PDA_ProduttoreSoftware";

        ///<summary>
        ///<c>public const string PDA_DataCreazione =  "PDA_DataCreazione"</c>
        ///</summary>
        public const string PDA_DataCreazione = "PDA_DataCreazione";

        ///<summary>
        ///<c>public const string PDA_Stato =  "PDA_Stato"</c>
        ///</summary>
        public const string PDA_Stato = "PDA_Stato";

        ///<summary>
        ///<c>public const string PDA_utente =  "PDA_utente"</c>
        ///</summary>
        public const string PDA_utente = "PDA_utente";

        ///<summary>
        ///<c>public const string PDA_ResponsabileConservazione_Nome =  "PDA_ResponsabileConservazione_Nome"</c>
        ///</summary>
        public const string PDA_ResponsabileConservazione_Nome = "PDA_ResponsabileConservazione_Nome";

        ///<summary>
        ///<c>public const string PDA_PDA_ResponsabileConservazione_CodFiscale =  "PDA_PDA_ResponsabileConservazione_CodFiscale"</c>
        ///</summary>
        public const string PDA_PDA_ResponsabileConservazione_CodFiscale = "PDA_PDA_ResponsabileConservazione_CodFiscale";

        ///<summary>
        ///<c>public const string SaltaControlliFirmaValida =  "SaltaControlliFirmaValida"</c>
        ///</summary>
        public const string SaltaControlliFirmaValida = "SaltaControlliFirmaValida";

        ///<summary>
        ///<c>public const string DataUltimaVerificaIntegrita =  "DataUltimaVerificaIntegrita"</c>
        ///</summary>
        public const string DataUltimaVerificaIntegrita = "DataUltimaVerificaIntegrita";

        ///<summary>
        ///<c>public const string DataUltimaModifica =  "DataUltimaModifica"</c>
        ///</summary>
        public const string DataUltimaModifica = "DataUltimaModifica";


        public const string ID_LavorazioneFenberia = "ID_LavorazioneFenberia";
        public const string StatoFenberia = "StatoFenberia";
        public const string RdVFenberia = "RdVFenberia";
    }

    ///<summary>
    ///Definisce le colonne create dall'utente, cioè non appartenenti a REVERSE, per <see cref="AS_Lotti_Testata"/>
    ///</summary>
    public struct ColumnsFix
    {
        ///<summary>
        ///<c>public const string DataCreazione_Str =  "DataCreazione_Str"</c>
        ///</summary>
        public const string DataCreazione_Str = "DataCreazione_Str";

        ///<summary>
        ///<c>public const string DataChiusura_Str =  "DataChiusura_Str"</c>
        ///</summary>
        public const string DataChiusura_Str = "DataChiusura_Str";

        ///<summary>
        ///<c>public const string DataFirma_Str =  "DataFirma_Str"</c>
        ///</summary>
        public const string DataFirma_Str = "DataFirma_Str";

        ///<summary>
        ///<c>public const string InizioProgressivoData_Str =  "InizioProgressivoData_Str"</c>
        ///</summary>
        public const string InizioProgressivoData_Str = "InizioProgressivoData_Str";

        ///<summary>
        ///<c>public const string FineProgressivoData_Str =  "FineProgressivoData_Str"</c>
        ///</summary>
        public const string FineProgressivoData_Str = "FineProgressivoData_Str";

        ///<summary>
        ///<c>public const string PDV_DataCreazione_Str =  "PDV_DataCreazione_Str"</c>
        ///</summary>
        public const string PDV_DataCreazione_Str = "PDV_DataCreazione_Str";

        ///<summary>
        ///<c>public const string PDA_DataCreazione_Str =  "PDA_DataCreazione_Str"</c>
        ///</summary>
        public const string PDA_DataCreazione_Str = "PDA_DataCreazione_Str";

        ///<summary>
        ///<c>public const string DataUltimaVerificaIntegrita_Str =  "DataUltimaVerificaIntegrita_Str"</c>
        ///</summary>
        public const string DataUltimaVerificaIntegrita_Str = "DataUltimaVerificaIntegrita_Str";

        ///<summary>
        ///<c>public const string DataUltimaModifica_Str =  "DataUltimaModifica_Str"</c>
        ///</summary>
        public const string DataUltimaModifica_Str = "DataUltimaModifica_Str";
    }
#endregion

}
}
