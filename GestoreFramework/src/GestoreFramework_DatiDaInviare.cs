using System;
using System.ComponentModel;
using System.Xml.Serialization;
using System.CodeDom.Compiler;
using System.Diagnostics;

namespace GestoreFramework
{
    #region " DATI RISPOSTA "
    [Serializable()]
    [GeneratedCodeAttribute("System.Xml", "4.0.30319.34234")]
    [DebuggerStepThroughAttribute()]
    [DesignerCategoryAttribute("code")]
    [XmlTypeAttribute(AnonymousType = true)]
    [XmlRootAttribute(Namespace = "", IsNullable = false)]
    public class ExporDocumenti
    {

        private string dataField;

        private string pathField;

        private ImpostazioniCategoria categoriaField;

        private ImpostazioniTabellaBase tabellaBaseField;
              
        public string data
        {
            get
            {
                return this.dataField;
            }
            set
            {
                this.dataField = value;
            }
        }

        public string path
        {
            get
            {
                return this.pathField;
            }
            set
            {
                this.pathField = value;
            }
        }
      
        public ImpostazioniCategoria categoria
        {
            get
            {
                return this.categoriaField;
            }
            set
            {
                this.categoriaField = value;
            }
        }

        public ImpostazioniTabellaBase tabellaBase
        {
            get
            {
                return this.tabellaBaseField;
            }
            set
            {
                this.tabellaBaseField = value;
            }
        }
    }

    [Serializable()]
    [GeneratedCodeAttribute("System.Xml", "4.0.30319.34234")]
    [DebuggerStepThroughAttribute()]
    [DesignerCategoryAttribute("code")]
    [XmlTypeAttribute(AnonymousType = true)]
    public class ImpostazioniCategoria
    {

        
        private int codiceField;

        private int numAttributoField;

        private string[] valoriField;
        private string tipoFiltro;

        public int codice
        {
            get
            {
                return this.codiceField;
            }
            set
            {
                this.codiceField = value;
            }
        }

        public int numAttributo
        {
            get
            {
                return this.numAttributoField;
            }
            set
            {
                this.numAttributoField = value;
            }
        }

        [XmlArrayItemAttribute("valore", IsNullable = false)]
        public string[] valori
        {
            get
            {
                return this.valoriField;
            }
            set
            {
                this.valoriField = value;
            }
        }


        public string TipoFiltro
        {
            get
            {
                return this.tipoFiltro;
            }
            set
            {
                this.tipoFiltro = value;
            }
        }
    }

    [Serializable()]
    [GeneratedCodeAttribute("System.Xml", "4.0.30319.34234")]
    [DebuggerStepThroughAttribute()]
    [DesignerCategoryAttribute("code")]
    [XmlTypeAttribute(AnonymousType = true)]
    public class ImpostazioniTabellaBase
    {

        private int codiceField;

        private int numCampoField;

        private string[] valoriField;
        private string tipoFiltro;

        public int codice
        {
            get
            {
                return this.codiceField;
            }
            set
            {
                this.codiceField = value;
            }
        }

        public int numCampo
        {
            get
            {
                return this.numCampoField;
            }
            set
            {
                this.numCampoField = value;
            }
        }

        [XmlArrayItemAttribute("valore", IsNullable = false)]
        public string[] valori
        {
            get
            {
                return this.valoriField;
            }
            set
            {
                this.valoriField = value;
            }
        }
        public string TipoFiltro
        {
            get
            {
                return this.tipoFiltro;
            }
            set
            {
                this.tipoFiltro = value;
            }
        }
    }







    #endregion


}
