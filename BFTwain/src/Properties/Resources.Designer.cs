// Strongly typed access to the images of BF_Twain: the art is not in the repo, the empty resources (Vuoto.resx) answer null.
namespace BF_Twain.Properties {
    
    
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
                    global::System.Resources.ResourceManager temp = new global::System.Resources.ResourceManager("BF_Twain.Properties.Resources", typeof(Resources).Assembly);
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
        internal static System.Drawing.Bitmap AcquisizioneDocumenti_rollOver_ {
            get {
                object obj = ResourceManager.GetObject("AcquisizioneDocumenti_rollOver_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        internal static System.Drawing.Bitmap CancellaFileFirmato_rollOver_ {
            get {
                object obj = ResourceManager.GetObject("CancellaFileFirmato_rollOver_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        internal static System.Drawing.Bitmap DeselezionaFlagLettura_rollOver_ {
            get {
                object obj = ResourceManager.GetObject("DeselezionaFlagLettura_rollOver_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        internal static System.Drawing.Bitmap DuplicaImpostazioniTuttiGliOggettiTraAziende__rollOver_ {
            get {
                object obj = ResourceManager.GetObject("DuplicaImpostazioniTuttiGliOggettiTraAziende__rollOver_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        internal static System.Drawing.Bitmap EsciSenzaSalvare_rollOver_ {
            get {
                object obj = ResourceManager.GetObject("EsciSenzaSalvare_rollOver_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        internal static System.Drawing.Bitmap NuovaRiga_rollOver_ {
            get {
                object obj = ResourceManager.GetObject("NuovaRiga_rollOver_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        internal static System.Drawing.Bitmap RipristinaRiga_rollOver_ {
            get {
                object obj = ResourceManager.GetObject("RipristinaRiga_rollOver_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        internal static System.Drawing.Bitmap SalvaEsci_rollOver_ {
            get {
                object obj = ResourceManager.GetObject("SalvaEsci_rollOver_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        internal static System.Drawing.Bitmap Salva_rollOver_ {
            get {
                object obj = ResourceManager.GetObject("Salva_rollOver_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
    }
}
