// The strongly typed resources of TorroTia, with the images its menu asks for (the art is not in the repo: they answer null).
namespace TorroTia.Properties {
    
    
    /// <summary>
    ///   Classe di risorse fortemente tipizzata per la ricerca di stringhe localizzate e così via.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0")]
    [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
    [global::System.Runtime.CompilerServices.CompilerGeneratedAttribute()]
    internal class Resources {
        
        private static global::System.Resources.ResourceManager resourceMan;
        
        private static global::System.Globalization.CultureInfo resourceCulture;
        
        [global::System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")]
        internal Resources() {
        }
        
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        internal static global::System.Resources.ResourceManager ResourceManager {
            get {
                if (object.ReferenceEquals(resourceMan, null)) {
                    global::System.Resources.ResourceManager temp = new global::System.Resources.ResourceManager("TorroTia.Properties.Resources", typeof(Resources).Assembly);
                    resourceMan = temp;
                }
                return resourceMan;
            }
        }
        
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        internal static global::System.Globalization.CultureInfo Culture {
            get {
                return resourceCulture;
            }
            set {
                resourceCulture = value;
            }
        }
        
        internal static System.Drawing.Bitmap AnagraficaDitte {
            get {
                object obj = ResourceManager.GetObject("AnagraficaDitte", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap AnagraficaGruppi {
            get {
                object obj = ResourceManager.GetObject("AnagraficaGruppi", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap AnagraficaUtenti {
            get {
                object obj = ResourceManager.GetObject("AnagraficaUtenti", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap ArchiviazioneSostitutivaFirmaDigitale {
            get {
                object obj = ResourceManager.GetObject("ArchiviazioneSostitutivaFirmaDigitale", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap CambioDitta {
            get {
                object obj = ResourceManager.GetObject("CambioDitta", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap CambioPassword {
            get {
                object obj = ResourceManager.GetObject("CambioPassword", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap Documenti {
            get {
                object obj = ResourceManager.GetObject("Documenti", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap IntegrazioneGestionale {
            get {
                object obj = ResourceManager.GetObject("IntegrazioneGestionale", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap ModuliMacchina {
            get {
                object obj = ResourceManager.GetObject("ModuliMacchina", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap ParametriBarcode {
            get {
                object obj = ResourceManager.GetObject("ParametriBarcode", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap ParametriConnessioneDB {
            get {
                object obj = ResourceManager.GetObject("ParametriConnessioneDB", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap ParametriFormatoFogli {
            get {
                object obj = ResourceManager.GetObject("ParametriFormatoFogli", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap ParametriGenerali {
            get {
                object obj = ResourceManager.GetObject("ParametriGenerali", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap ParametriScanner {
            get {
                object obj = ResourceManager.GetObject("ParametriScanner", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap RicaricaFiles_rollOver_ {
            get {
                object obj = ResourceManager.GetObject("RicaricaFiles_rollOver_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap StrutturaArchivio {
            get {
                object obj = ResourceManager.GetObject("StrutturaArchivio", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap UtilityCancellazioneFileTemporanei {
            get {
                object obj = ResourceManager.GetObject("UtilityCancellazioneFileTemporanei", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap UtilityPuliziaCartellaArchiviazione {
            get {
                object obj = ResourceManager.GetObject("UtilityPuliziaCartellaArchiviazione", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap pulsanti_ribbon_out {
            get {
                object obj = ResourceManager.GetObject("pulsanti_ribbon_out", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap pulsanti_ribbon_over {
            get {
                object obj = ResourceManager.GetObject("pulsanti_ribbon_over", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
    }
}
