// Written from its caller (TorleLio, batch started with an xml file of parameters): the root of the parameters file, in the form of
// the xsd class of opzioniArchSeFilePresente.

/// <summary>
/// Parametri di avvio dell'archiviazione tramite barcode in modalità batch.
/// </summary>
[System.SerializableAttribute()]
[System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038")]
[System.Xml.Serialization.XmlRootAttribute(Namespace = "", IsNullable = false)]
public partial class parametri_barcode
{
    public string utente;
    public string cod_ditta;
    public string spezza_file;
    public string archivia_file;
    public opzioniArchSeFilePresente opzione_arch_se_file_presente;
    public string barcode_generici;
    public string barcode_personalizzati;
    public string salta_pagina_bianca;
    public string invio_email_probl_arch;
    public string cartella_input;
    public string cartella_di_lavoro;
    public string associazione_multicategoria;
}
