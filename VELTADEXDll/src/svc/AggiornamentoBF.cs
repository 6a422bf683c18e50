namespace VELTADEX.Dll.svc {
    using System.Diagnostics;
    using System.Web.Services;
    using System.ComponentModel;
    using System.Web.Services.Protocols;
    using System.Xml;


    /// <summary>
    /// Proxy del Web Service di aggiornamento di Business File (verifica e scarico degli aggiornamenti)
    /// </summary>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.42000")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Web.Services.WebServiceBindingAttribute(Name="AggiornamentoBFSoap", Namespace="http://tempuri.org/")]
    public partial class AggiornamentoBF : System.Web.Services.Protocols.SoapHttpClientProtocol {

        public AggiornamentoBF() {
            this.Url = global::VELTADEX.Dll.Properties.Settings.Default.VELTADEX_Dll_svc_AggiornamentoBF;
        }

        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/VerificaAggiornamenti", RequestNamespace="http://tempuri.org/", ResponseNamespace="http://tempuri.org/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Xml.XmlNode VerificaAggiornamenti(int build, string licenza) {
            object[] results = this.Invoke("VerificaAggiornamenti", new object[] {
                        build,
                        licenza});
            return ((System.Xml.XmlNode)(results[0]));
        }

        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/VerificaAggiornamentiComponenti", RequestNamespace="http://tempuri.org/", ResponseNamespace="http://tempuri.org/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Xml.XmlNode VerificaAggiornamentiComponenti(int build, int buildComponenti, string licenza) {
            object[] results = this.Invoke("VerificaAggiornamentiComponenti", new object[] {
                        build,
                        buildComponenti,
                        licenza});
            return ((System.Xml.XmlNode)(results[0]));
        }

        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ScaricaAggiornamentoTest", RequestNamespace="http://tempuri.org/", ResponseNamespace="http://tempuri.org/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Xml.XmlNode ScaricaAggiornamentoTest() {
            object[] results = this.Invoke("ScaricaAggiornamentoTest", new object[0]);
            return ((System.Xml.XmlNode)(results[0]));
        }

        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ScaricaAggiornamento", RequestNamespace="http://tempuri.org/", ResponseNamespace="http://tempuri.org/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Xml.XmlNode ScaricaAggiornamento(int build, string licenza) {
            object[] results = this.Invoke("ScaricaAggiornamento", new object[] {
                        build,
                        licenza});
            return ((System.Xml.XmlNode)(results[0]));
        }

        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ScaricaAggiornamentoComponenti", RequestNamespace="http://tempuri.org/", ResponseNamespace="http://tempuri.org/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Xml.XmlNode ScaricaAggiornamentoComponenti(int build, int buildComponenti, string licenza) {
            object[] results = this.Invoke("ScaricaAggiornamentoComponenti", new object[] {
                        build,
                        buildComponenti,
                        licenza});
            return ((System.Xml.XmlNode)(results[0]));
        }
    }
}
