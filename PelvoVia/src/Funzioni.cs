using System.Collections.Generic;
using System.Security.Cryptography;
using System.Data.OleDb;
using System.Data.Sql;
using System.Data.SqlClient;


using System.Management;
using System.Windows.Markup;
using System.Xml.Serialization;
using System.Security;

using GestoreFramework;


namespace PelvoVia
{
    #region Classi di appoggio per il passaggio delle informazioni 
    // Restituisce le informazioni relative a un singolo file.
    public class infoFile
    {

        public int codCategoria { get; set; }
        public int chiaveRecord { get; set; }
        public string nomeFile_Relativo { get; set; }
        public bool bFirmato { get; set; }
        public bool bConsideraRecord { get; set; }
    }

    // Restituisce le informazioni relative a ogni LOTTO.
    public class infoLotto
    {
        // Dettaglio del lotto
        public GestoreFramework.ClsASLottiTestata Lotto { get; set; }

        // Categorie associate al lotto
        public List<infoCategoria> ListainfoCategoria { get; set; }
    }

    // Restituisce le informazioni relative a ogni CATEGORIA.
    public class infoCategoria
    {
        // Codice della categoria
        public int codCategoria { get; set; }

        // Filtri associati alla categoria
        public List<infoFiltro> ListainfoFiltri { get; set; }
    }

    // Restituisce le informazioni relative a ogni FILTRO.
    public class infoFiltro
    {
        // Campo del filtro
        public string campoFiltro { get; set; }
        // Valore del filtro
        public string valoreFiltro { get; set; }
        // Operatore filtro
        public string operatyoreFiltro { get; set; }
    }
    #endregion
}
