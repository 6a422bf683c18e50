// Classi degli xml della conservazione, della mappatura dell'archiviazione massiva e delle integrazioni
// (forma delle classi generate da xsd.exe, nessun namespace xml), con i soli elementi che il codice valorizza o legge.
using System;
using System.Xml.Serialization;

#region Indice del lotto (FileIndice.xml)

[Serializable]
[XmlType(AnonymousType = true)]
[XmlRoot(Namespace = "", IsNullable = false)]
public partial class TipoDoc
{
    /// <summary>
    /// Every field of the lot header is a plain string, dates and progressive numbers included.
    /// Values are written exactly as set, and a null one is omitted from the XML.
    /// </summary>
    public string CodiceLotto { get; set; }
    public string Descrizione { get; set; }
    public string TipoDocumento { get; set; }
    public string DataCreazioneLotto { get; set; }
    public string DataChiusuraLotto { get; set; }
    public string DataFirmaLotto { get; set; }
    public string NoteLotto { get; set; }
    public string DaProgressivoLotto { get; set; }
    public string AProgressivoLotto { get; set; }
    public string RagioneSociale { get; set; }
    public string CodiceFiscale { get; set; }
    public string PartitaIva { get; set; }

    /// <summary>
    /// XmlElement on the array makes each document a repeated &lt;Documento&gt; element directly
    /// under the root, with no wrapper element.
    /// </summary>
    [XmlElement("Documento")]
    public TipoDocDocumento[] Documento { get; set; }
}

[Serializable]
[XmlType(AnonymousType = true)]
public partial class TipoDocDocumento
{
    /// <summary>
    /// As a value type this is always written; when the element is missing on read it stays 0.
    /// </summary>
    public int Numero { get; set; }
    public string NomeFile { get; set; }
    public string NomeFileFirmato { get; set; }

    /// <summary>
    /// Attributes repeat as &lt;Attributo&gt; elements directly inside each document.
    /// </summary>
    [XmlElement("Attributo")]
    public TipoDocDocumentoAttributo[] Attributo { get; set; }

    /// <summary>
    /// XmlArrayItem gives a &lt;Notifiche&gt; wrapper holding one &lt;Notifica&gt; per entry; a
    /// null array omits the wrapper.
    /// </summary>
    [XmlArrayItem("Notifica", IsNullable = false)]
    public Notifica[] Notifiche { get; set; }
}

[Serializable]
[XmlType(AnonymousType = true)]
public partial class TipoDocDocumentoAttributo
{
    public string Nome { get; set; }
    public string Valore { get; set; }
}

[Serializable]
public partial class Notifica
{
    public string IdentificativoNotifica { get; set; }
    /// <summary>
    /// XML element names are taken verbatim from property names, so renaming a property changes the
    /// tag and breaks existing files.
    /// </summary>
    public string MessaggeId { get; set; }
    public string NomeFileNotifica { get; set; }
    public string TipoNotifica { get; set; }
    public string DataNotifica { get; set; }
}

#endregion

#region Impronte del lotto (FileImpronte.xml)

[Serializable]
[XmlType(AnonymousType = true)]
[XmlRoot(Namespace = "", IsNullable = false)]
public partial class Lista_Documenti
{
    public string CodiceLotto { get; set; }
    public string DescrizioneLotto { get; set; }
    public string TipoDocumento { get; set; }
    public string DataFirma { get; set; }

    /// <summary>
    /// Categories repeat as &lt;Categoria&gt; elements under the root, each with its own repeated
    /// &lt;Documento&gt; children.
    /// </summary>
    [XmlElement("Categoria")]
    public Lista_DocumentiCategoria[] Categoria { get; set; }
}

[Serializable]
[XmlType(AnonymousType = true)]
public partial class Lista_DocumentiCategoria
{
    public string NomeCategoria { get; set; }

    [XmlElement("Documento")]
    public Lista_DocumentiCategoriaDocumento[] Documento { get; set; }
}

[Serializable]
[XmlType(AnonymousType = true)]
public partial class Lista_DocumentiCategoriaDocumento
{
    public string NomeFile { get; set; }
    /// <summary>
    /// Stored as the text it is given; no hashing or format check happens in these classes.
    /// </summary>
    public string Impronta_SHA256 { get; set; }

    /// <summary>
    /// Written as a &lt;Metadati&gt; wrapper with &lt;Metadato&gt; children.
    /// </summary>
    [XmlArrayItem("Metadato", IsNullable = false)]
    public Lista_DocumentiCategoriaDocumentoMetadato[] Metadati { get; set; }
}

[Serializable]
[XmlType(AnonymousType = true)]
public partial class Lista_DocumentiCategoriaDocumentoMetadato
{
    public string Nome { get; set; }
    /// <summary>
    /// Element names are case-sensitive, so this reads and writes &lt;valore&gt; in lower case,
    /// unlike Valore in the lot index attributes.
    /// </summary>
    public string valore { get; set; }
}

#endregion

#region Rapporto di versamento

[Serializable]
[XmlType(AnonymousType = true)]
[XmlRoot(Namespace = "", IsNullable = false)]
public partial class RapportoDiVersamento
{
    public RapportoDiVersamentoDatiGenerali DatiGenerali { get; set; }

    /// <summary>
    /// Files versed are listed inside &lt;RiepilogoDocumentiVersati&gt; as &lt;File&gt; items.
    /// </summary>
    [XmlArrayItem("File", IsNullable = false)]
    public RapportoDiVersamentoFile[] RiepilogoDocumentiVersati { get; set; }
}

[Serializable]
[XmlType(AnonymousType = true)]
public partial class RapportoDiVersamentoDatiGenerali
{
    public string ID { get; set; }
    public string CodiceDitta { get; set; }
    public string TipoDocumento { get; set; }
    /// <summary>
    /// Always written, even when 0, unlike the string fields beside it.
    /// </summary>
    public int CodiceTipoDocumento { get; set; }
    public string ClasseRaggruppamento { get; set; }
    public string CodiceAnagraficaDittaImprontaInf { get; set; }
    /// <summary>
    /// DateTime is written in xs:dateTime form, and a missing element leaves DateTime.MinValue on
    /// read.
    /// </summary>
    public DateTime DataVersamento { get; set; }
    public string EsitoVersamento { get; set; }
    public string DescrizioneEsitoVersamento { get; set; }
    public string ResponsabileConservazioneNomeCognome { get; set; }
    public string ResponsabileConservazioneCodFiscale { get; set; }
    public RapportoDiVersamentoDatiGeneraliCreatingApplication CreatingApplication { get; set; }
    public RapportoDiVersamentoDatiGeneraliFirma Firma { get; set; }
}

[Serializable]
[XmlType(AnonymousType = true)]
public partial class RapportoDiVersamentoDatiGeneraliCreatingApplication
{
    public string Name { get; set; }
    public string Version { get; set; }
    public string Producer { get; set; }
}

[Serializable]
[XmlType(AnonymousType = true)]
public partial class RapportoDiVersamentoDatiGeneraliFirma
{
    public string NomeCognome { get; set; }
    public string CodFiscale { get; set; }
}

[Serializable]
[XmlType(AnonymousType = true)]
public partial class RapportoDiVersamentoFile
{
    public string ID { get; set; }
    /// <summary>
    /// Lower-case element name &lt;ditta&gt;, while the general data uses &lt;CodiceDitta&gt;.
    /// </summary>
    public string ditta { get; set; }
    public string Categoria { get; set; }
    public string idCampo { get; set; }
    public string NomeFile { get; set; }
    public string Oggetto { get; set; }
    public RapportoDiVersamentoFileHash Hash { get; set; }
    public RapportoDiVersamentoFileFirma Firma { get; set; }
    public string EsitoVersamento { get; set; }
    public string NoteVersamento { get; set; }
}

[Serializable]
[XmlType(AnonymousType = true)]
public partial class RapportoDiVersamentoFileHash
{
    /// <summary>
    /// XmlAttribute and XmlText produce &lt;Hash function="..."&gt;value&lt;/Hash&gt;; the same
    /// pattern recurs in every Hash class below.
    /// </summary>
    [XmlAttribute]
    public string function { get; set; }

    [XmlText]
    public string Value { get; set; }
}

[Serializable]
[XmlType(AnonymousType = true)]
public partial class RapportoDiVersamentoFileFirma
{
    public string NomeCognome { get; set; }
    public string CodFiscale { get; set; }
}

#endregion

#region Metadati dei file (EmbeddedMetadata dell'indice SInCRO)

[Serializable]
[XmlType(AnonymousType = true, Namespace = "")]
[XmlRoot(Namespace = "", IsNullable = false)]
public partial class MoreInfoBase
{
    /// <summary>
    /// The metadata root nests two levels: MetadatiIndici, then Metadati and IndiciRicerca.
    /// </summary>
    public MoreInfoBaseMetadatiIndici MetadatiIndici { get; set; }
}

[Serializable]
[XmlType(AnonymousType = true, Namespace = "")]
public partial class MoreInfoBaseMetadatiIndici
{
    public MoreInfoBaseMetadatiIndiciMetadati Metadati { get; set; }
    public MoreInfoBaseMetadatiIndiciIndiciRicerca IndiciRicerca { get; set; }
}

[Serializable]
[XmlType(AnonymousType = true, Namespace = "")]
public partial class MoreInfoBaseMetadatiIndiciMetadati
{
    private DateTime _DataChiusura;

    /// <summary>
    /// The setter also raises DataChiusuraSpecified, so any assignment, even of a default date,
    /// makes the element appear in the output.
    /// </summary>
    public DateTime DataChiusura
    {
        get { return _DataChiusura; }
        set { _DataChiusura = value; DataChiusuraSpecified = true; }
    }

    /// <summary>
    /// XmlSerializer writes DataChiusura only when this flag is true, and sets it on read when the
    /// element is present. XmlIgnore keeps the flag itself out of the XML.
    /// </summary>
    [XmlIgnore]
    public bool DataChiusuraSpecified { get; set; }

    public MoreInfoBaseMetadatiIndiciMetadatiSoggettoProduttore SoggettoProduttore { get; set; }
    public MoreInfoBaseMetadatiIndiciMetadatiDestinatario Destinatario { get; set; }
    public string Oggetto { get; set; }
}

[Serializable]
[XmlType(AnonymousType = true, Namespace = "")]
public partial class MoreInfoBaseMetadatiIndiciMetadatiSoggettoProduttore
{
    public string NomeCognome { get; set; }
    public string CodiceFiscale { get; set; }
}

[Serializable]
[XmlType(AnonymousType = true, Namespace = "")]
public partial class MoreInfoBaseMetadatiIndiciMetadatiDestinatario
{
    public string NomeCognome { get; set; }
    public string CodiceFiscale { get; set; }
}

[Serializable]
[XmlType(AnonymousType = true, Namespace = "")]
public partial class MoreInfoBaseMetadatiIndiciIndiciRicerca
{
    /// <summary>
    /// A plain string, so any markup it holds is escaped as text when written.
    /// </summary>
    public string TAG_XML_REPLACE { get; set; }
}

#endregion

#region Indice del pacchetto di distribuzione (IPdD.xml)

[Serializable]
[XmlType(AnonymousType = true)]
[XmlRoot(Namespace = "", IsNullable = false)]
public partial class PdD
{
    /// <summary>
    /// Written as xs:dateTime; the distribution index has no Specified flag, so this element is
    /// always present.
    /// </summary>
    public DateTime DataDistribuzione { get; set; }
    public PdDSoggettoProduttoreDistribuzione SoggettoProduttoreDistribuzione { get; set; }
    public string MotivoDistribuzione { get; set; }

    /// <summary>
    /// Each archive package repeats as a &lt;PdA&gt; element directly under the root.
    /// </summary>
    [XmlElement("PdA")]
    public PdDPdA[] PdA { get; set; }
}

[Serializable]
[XmlType(AnonymousType = true)]
public partial class PdDSoggettoProduttoreDistribuzione
{
    public string NomeCognome { get; set; }
    public string CodiceFiscale { get; set; }
}

[Serializable]
[XmlType(AnonymousType = true)]
public partial class PdDPdA
{
    public string Ditta { get; set; }
    public string CodicePdA { get; set; }
    public PdDPdAFileIPdA FileIPdA { get; set; }
    public PdDPdAFileIndiceLottoOriginale FileIndiceLottoOriginale { get; set; }

    /// <summary>
    /// XSD entries repeat as &lt;xsdFiles&gt; elements with no wrapper, each carrying its own hash.
    /// </summary>
    [XmlElement("xsdFiles")]
    public PdDPdAXsdFiles[] xsdFiles { get; set; }

    /// <summary>
    /// Package files are listed inside &lt;ElencoFilePdA&gt; as &lt;FilePdD&gt; items.
    /// </summary>
    [XmlArrayItem("FilePdD", IsNullable = false)]
    public PdDPdAFilePdD[] ElencoFilePdA { get; set; }
}

[Serializable]
[XmlType(AnonymousType = true)]
public partial class PdDPdAFileIPdA
{
    public string PathFile { get; set; }
    public PdDPdAFileIPdASoggettoProduttore SoggettoProduttore { get; set; }
    public DateTime DataChiusura { get; set; }
    public PdDPdAFileIPdAHash Hash { get; set; }
}

[Serializable]
[XmlType(AnonymousType = true)]
public partial class PdDPdAFileIPdASoggettoProduttore
{
    public string NomeCognome { get; set; }
    public string CodiceFiscale { get; set; }
}

[Serializable]
[XmlType(AnonymousType = true)]
public partial class PdDPdAFileIPdAHash
{
    [XmlAttribute]
    public string function { get; set; }

    [XmlText]
    public string Value { get; set; }
}

[Serializable]
[XmlType(AnonymousType = true)]
public partial class PdDPdAFileIndiceLottoOriginale
{
    public string PathFile { get; set; }
    public PdDPdAFileIndiceLottoOriginaleSoggettoProduttore SoggettoProduttore { get; set; }
    public DateTime DataChiusura { get; set; }
    /// <summary>
    /// Unlike the other hashes this is a plain string element, with no function attribute.
    /// </summary>
    public string Hash { get; set; }
}

[Serializable]
[XmlType(AnonymousType = true)]
public partial class PdDPdAFileIndiceLottoOriginaleSoggettoProduttore
{
    public string NomeCognome { get; set; }
    public string CodiceFiscale { get; set; }
}

[Serializable]
[XmlType(AnonymousType = true)]
public partial class PdDPdAXsdFiles
{
    public string xsdFile { get; set; }
    public PdDPdAXsdFilesHash Hash { get; set; }
}

[Serializable]
[XmlType(AnonymousType = true)]
public partial class PdDPdAXsdFilesHash
{
    [XmlAttribute]
    public string function { get; set; }

    [XmlText]
    public string Value { get; set; }
}

[Serializable]
[XmlType(AnonymousType = true)]
public partial class PdDPdAFilePdD
{
    public string PathFile { get; set; }
    public PdDPdAFilePdDSoggettoProduttore SoggettoProduttore { get; set; }
    public DateTime DataChiusura { get; set; }
    public PdDPdAFilePdDHash Hash { get; set; }
    /// <summary>
    /// Stored as a string, so XML placed here is written as escaped text, not as child elements.
    /// </summary>
    public string EmbeddedMetadata { get; set; }
}

[Serializable]
[XmlType(AnonymousType = true)]
public partial class PdDPdAFilePdDSoggettoProduttore
{
    public string NomeCognome { get; set; }
    public string CodiceFiscale { get; set; }
}

[Serializable]
[XmlType(AnonymousType = true)]
public partial class PdDPdAFilePdDHash
{
    [XmlAttribute]
    public string function { get; set; }

    [XmlText]
    public string Value { get; set; }
}

#endregion

#region Rapporto di verifica dell'integrità

[Serializable]
[XmlType(AnonymousType = true)]
[XmlRoot(Namespace = "", IsNullable = false)]
public partial class RapportoVerificaIntegrita
{
    public string CodicePdA { get; set; }
    public string Ditta { get; set; }
    public DateTime DataVerifica { get; set; }
    public RapportoVerificaIntegritaFileIPdA FileIPdA { get; set; }
    /// <summary>
    /// Both counts are value types and always written; they are not derived from ElencoFilePdA
    /// here.
    /// </summary>
    public int NumeroTotaleFileInPDA { get; set; }
    public int NumeroTotaleFileControllati { get; set; }

    /// <summary>
    /// Checked files are listed inside &lt;ElencoFileControllati&gt; as &lt;FileControllato&gt;
    /// items.
    /// </summary>
    [XmlArrayItem("FileControllato", IsNullable = false)]
    public RapportoVerificaIntegritaFileControllato[] ElencoFileControllati { get; set; }
}

[Serializable]
[XmlType(AnonymousType = true)]
public partial class RapportoVerificaIntegritaFileIPdA
{
    public string PathFile { get; set; }
    public RapportoVerificaIntegritaFileIPdASoggettoProduttore SoggettoProduttore { get; set; }
    public DateTime DataChiusura { get; set; }
    public RapportoVerificaIntegritaFileIPdAHash Hash { get; set; }
}

[Serializable]
[XmlType(AnonymousType = true)]
public partial class RapportoVerificaIntegritaFileIPdASoggettoProduttore
{
    public string NomeCognome { get; set; }
    public string CodiceFiscale { get; set; }
}

[Serializable]
[XmlType(AnonymousType = true)]
public partial class RapportoVerificaIntegritaFileIPdAHash
{
    [XmlAttribute]
    public string function { get; set; }

    [XmlText]
    public string Value { get; set; }
}

[Serializable]
[XmlType(AnonymousType = true)]
public partial class RapportoVerificaIntegritaFileControllato
{
    public string PathFile { get; set; }
    public RapportoVerificaIntegritaFileControllatoHash Hash { get; set; }
    public RapportoVerificaIntegritaFileControllatoEsito Esito { get; set; }
}

[Serializable]
[XmlType(AnonymousType = true)]
public partial class RapportoVerificaIntegritaFileControllatoHash
{
    [XmlAttribute]
    public string function { get; set; }

    [XmlText]
    public string Value { get; set; }
}

[Serializable]
[XmlType(AnonymousType = true)]
public partial class RapportoVerificaIntegritaFileControllatoEsito
{
    public string Integrita { get; set; }
    /// <summary>
    /// The element name follows this property exactly as spelled.
    /// </summary>
    public string Leggibilta { get; set; }
}

#endregion

#region Archiviazione massiva: impostazioni (ELAB) e mappatura (CATEGORIA_ELAB)

[Serializable]
[XmlType(AnonymousType = true)]
[XmlRoot(Namespace = "", IsNullable = false)]
public partial class ELAB
{
    public string LOGIN { get; set; }
    public string CODDITTABF { get; set; }
    public string PATH { get; set; }
    public string FILEMAPPA { get; set; }
    /// <summary>
    /// Read as an integer, so a non-numeric CODCAT makes deserialization fail.
    /// </summary>
    public int CODCAT { get; set; }
    public string OPERAZIONESUESISTENTE { get; set; }
    public string ELIMINAORIGINALE { get; set; }
}

[Serializable]
[XmlType(AnonymousType = true)]
[XmlRoot(Namespace = "", IsNullable = false)]
public partial class CATEGORIA_ELAB
{
    public int CODCAT { get; set; }
    public string SEPARATORE { get; set; }
    public int SCHESICNUMCAMPOFIDEA { get; set; }

    /// <summary>
    /// Mapping items sit inside &lt;ITEMS&gt; as &lt;ITEM&gt; elements, each with an
    /// &lt;ATTRIBUTI&gt; wrapper of &lt;ATTRIBUTO&gt; entries.
    /// </summary>
    [XmlArrayItem("ITEM", IsNullable = false)]
    public CATEGORIA_ELABITEM[] ITEMS { get; set; }
}

[Serializable]
[XmlType(AnonymousType = true)]
public partial class CATEGORIA_ELABITEM
{
    public string INDICE { get; set; }

    [XmlArrayItem("ATTRIBUTO", IsNullable = false)]
    public CATEGORIA_ELABITEMATTRIBUTO[] ATTRIBUTI { get; set; }
}

[Serializable]
[XmlType(AnonymousType = true)]
public partial class CATEGORIA_ELABITEMATTRIBUTO
{
    public int CODCAMPO { get; set; }
    public int INIZIO { get; set; }

    /// <summary>
    /// Unlike DataChiusuraSpecified this flag is not set by the property. When writing it must be
    /// set by hand for INIZIO to appear; on read it tells a missing INIZIO from a real 0.
    /// </summary>
    [XmlIgnore]
    public bool INIZIOSpecified { get; set; }

    public int LUNGHEZZA { get; set; }

    /// <summary>
    /// Same rule as INIZIOSpecified, applied to LUNGHEZZA.
    /// </summary>
    [XmlIgnore]
    public bool LUNGHEZZASpecified { get; set; }

    public string VALORECAMPO { get; set; }
    public string OBBLIGATORIO { get; set; }
}

#endregion

#region Compatibilità delle integrazioni (IntegrazioneBusStd.xml, IntegrazioneBusPers.xml)

[Serializable]
[XmlType(AnonymousType = true)]
[XmlRoot(Namespace = "", IsNullable = false)]
public partial class Integrazioni
{
    /// <summary>
    /// Each release block repeats as a &lt;BusinessFile&gt; element directly under
    /// &lt;Integrazioni&gt;.
    /// </summary>
    [XmlElement("BusinessFile")]
    public IntegrazioniBusinessFile[] BusinessFile { get; set; }
}

[Serializable]
[XmlType(AnonymousType = true)]
public partial class IntegrazioniBusinessFile
{
    public IntegrazioniBusinessFileBusNet BusNet { get; set; }
    public IntegrazioniBusinessFileBusCube BusCube { get; set; }

    /// <summary>
    /// Read from the vers attribute of &lt;BusinessFile&gt;, not from a child element.
    /// </summary>
    [XmlAttribute]
    public string vers { get; set; }
}

[Serializable]
[XmlType(AnonymousType = true)]
public partial class IntegrazioniBusinessFileBusNet
{
    public string PathRelativoDll { get; set; }
    public string PathRelativoImg { get; set; }
    public string PathRelativoReport { get; set; }

    /// <summary>
    /// Bus entries repeat directly inside &lt;BusNet&gt; with no wrapper; the same shape is used
    /// for BusCube below.
    /// </summary>
    [XmlElement("Bus")]
    public IntegrazioniBusinessFileBusNetBus[] Bus { get; set; }
}

[Serializable]
[XmlType(AnonymousType = true)]
public partial class IntegrazioniBusinessFileBusNetBus
{
    public int ID_RILASCIO { get; set; }
    public string NOME { get; set; }
    public string PathRelativoDll { get; set; }
    public string PathRelativoImg { get; set; }
    public string PathRelativoReport { get; set; }
    public string PathRelativoScript { get; set; }
}

[Serializable]
[XmlType(AnonymousType = true)]
public partial class IntegrazioniBusinessFileBusCube
{
    public string PathRelativoDll { get; set; }
    public string PathRelativoImg { get; set; }
    public string PathRelativoReport { get; set; }

    [XmlElement("Bus")]
    public IntegrazioniBusinessFileBusCubeBus[] Bus { get; set; }
}

[Serializable]
[XmlType(AnonymousType = true)]
public partial class IntegrazioniBusinessFileBusCubeBus
{
    public int ID_RILASCIO { get; set; }
    public string NOME { get; set; }
    public string PathRelativoDll { get; set; }
    public string PathRelativoImg { get; set; }
    public string PathRelativoReport { get; set; }
    public string PathRelativoScript { get; set; }
}

#endregion
