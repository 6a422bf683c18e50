/*
 * Holds a set of ClsInfoSalvataggio entries plus identifying strings, a source kind, flags and an
 * optional mapping DataRow. String fields start empty rather than null, while the list and
 * ListCampiCategoriaValore start null. MergeBusSalvataggio appends copies of one instance's
 * entries to another's list.
 */
namespace Utility
{
    using System.Collections.Generic;
    using System.Data;

    public class ClsBusSalvataggio
    {
        private bool _aggiornamentoListaCampiDaMappatua;
        private string _codiceOggetto = string.Empty;
        private string _tipoOggetto = string.Empty;
        private string _registro = string.Empty;
        private string _tipo = string.Empty;
        private string _serie = string.Empty;
        private enumTipoProvenienza _provenienza;
        /// <summary>
        /// This starts null; MergeBusSalvataggio adds to the destination's list, so that list must
        /// be assigned first.
        /// </summary>
        private List<ClsInfoSalvataggio> _listaInfoSalvataggio;
        private string _utenteBUS = string.Empty;
        private string _dittaBUS = string.Empty;
        private string _aziendaBus = string.Empty;
        private bool _FromXml;
        /// <summary>
        /// Because this field is static, one value is shared by every instance.
        /// </summary>
        public static object senderStatico;

        public DataRow DataRowMappatura { get; set; }

        public string CodiceOggetto
        {
            get
            {
                return _codiceOggetto;
            }
            set
            {
                _codiceOggetto = value;
            }
        }

        public string TipoOggetto
        {
            get
            {
                return _tipoOggetto;
            }
            set
            {
                _tipoOggetto = value;
            }
        }

        public string Registro
        {
            get
            {
                return _registro;
            }
            set
            {
                _registro = value;
            }
        }

        public string Tipo
        {
            get
            {
                return _tipo;
            }
            set
            {
                _tipo = value;
            }
        }

        public string Serie
        {
            get
            {
                return _serie;
            }
            set
            {
                _serie = value;
            }
        }

        public bool AggiornamentoListaCampiDaMappatua
        {
            get
            {
                return _aggiornamentoListaCampiDaMappatua;
            }
            set
            {
                _aggiornamentoListaCampiDaMappatua = value;
            }
        }

        public enumTipoProvenienza Provenienza
        {
            get
            {
                return _provenienza;
            }
            set
            {
                _provenienza = value;
            }
        }

        public List<ClsInfoSalvataggio> ListaInfoSalvataggio
        {
            get
            {
                return _listaInfoSalvataggio;
            }
            set
            {
                _listaInfoSalvataggio = value;
            }
        }

        public string UtenteBUS
        {
            get
            {
                return _utenteBUS;
            }
            set
            {
                _utenteBUS = value;
            }
        }

        public string DittaBUS
        {
            get
            {
                return _dittaBUS;
            }
            set
            {
                _dittaBUS = value;
            }
        }

        public string AziendaBus
        {
            get
            {
                return _aziendaBus;
            }
            set
            {
                _aziendaBus = value;
            }
        }

        /// <summary>
        /// This auto-property has no initializer, so it is null until it is assigned.
        /// </summary>
        public Dictionary<string, string> ListCampiCategoriaValore { get; set; }

        public bool FromXml
        {
            get
            {
                return _FromXml;
            }
            set
            {
                _FromXml = value;
            }
        }

        /// <summary>
        /// Se bElementiAggiuntiNonPrincipali è true indica che gli elementi aggiunti
        /// dovranno prendere una nuova riga nel caso di movimenti
        /// </summary>
        public static  void MergeBusSalvataggio(ref ClsBusSalvataggio objDestinazioneMerge, ClsBusSalvataggio objDaCuiPrendereDati, bool bElementiAggiuntiNonPrincipali)
        {
            // A null source list copies nothing and leaves the destination unchanged.
            if (objDaCuiPrendereDati.ListaInfoSalvataggio != null)
            {
                foreach (var item in objDaCuiPrendereDati.ListaInfoSalvataggio)
                {
                    // Each entry is rebuilt rather than shared, so later edits to a copied
                    // dictionary do not touch the source. Only bPrincipale, TabellaGestionale and
                    // ListCampiValore are copied; ForzaRicerca, DataRowMappatura and ID take their
                    // defaults, and ID is -1.
                    var val = new ClsInfoSalvataggio();
                    // For example, a source entry with bPrincipale true is added with false when
                    // the flag is true, and keeps true when the flag is false.
                    if (bElementiAggiuntiNonPrincipali)
                        val.bPrincipale = false;
                    else
                        val.bPrincipale = item.bPrincipale;

                    val.TabellaGestionale = item.TabellaGestionale;

                    // Every source entry needs a non-null ListCampiValore, because it is
                    // enumerated without a check. Its keys come from a dictionary, so Add never
                    // meets a duplicate.
                    val.ListCampiValore = new Dictionary<string, string>();
                    foreach (var item2 in item.ListCampiValore)
                        val.ListCampiValore.Add(item2.Key, item2.Value);

                    // Entries are appended after any already present and are never deduplicated,
                    // so merging the same source twice adds its entries twice. The ref parameter
                    // is never reassigned.
                    objDestinazioneMerge.ListaInfoSalvataggio.Add(val);
                }
            }
        }
    }
}
