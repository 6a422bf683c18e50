#region Dati Licenza

/// <remarks/>
[System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038")]
[System.SerializableAttribute()]
[System.Diagnostics.DebuggerStepThroughAttribute()]
[System.ComponentModel.DesignerCategoryAttribute("code")]
[System.Xml.Serialization.XmlTypeAttribute(AnonymousType = true)]
[System.Xml.Serialization.XmlRootAttribute(Namespace = "", IsNullable = false)]
public class DatiLicenza
{

    private string ragSocClienteField;

    private string partIvaClienteField;

    private string comuneClienteField;

    private string provClienteField;

    /// <remarks/>
    public string RagSocCliente
    {
        get
        {
            return this.ragSocClienteField;
        }
        set
        {
            this.ragSocClienteField = value;
        }
    }

    /// <remarks/>
    public string PartIvaCliente
    {
        get
        {
            return this.partIvaClienteField;
        }
        set
        {
            this.partIvaClienteField = value;
        }
    }

    /// <remarks/>
    public string ComuneCliente
    {
        get
        {
            return this.comuneClienteField;
        }
        set
        {
            this.comuneClienteField = value;
        }
    }

    /// <remarks/>
    public string ProvCliente
    {
        get
        {
            return this.provClienteField;
        }
        set
        {
            this.provClienteField = value;
        }
    }
}

#endregion
