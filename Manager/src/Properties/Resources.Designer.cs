// Manager.Properties.Resources was not in the repo (nor its .resx): the image the designer names, read from the class's resources (empty here: null).
namespace Manager.Properties {
    
    [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
    [global::System.Runtime.CompilerServices.CompilerGeneratedAttribute()]
    internal class Resources {
        
        private static global::System.Resources.ResourceManager resourceMan;
        
        internal static global::System.Resources.ResourceManager ResourceManager {
            get {
                if (object.ReferenceEquals(resourceMan, null)) {
                    resourceMan = new global::System.Resources.ResourceManager("Manager.Properties.Resources", typeof(Resources).Assembly);
                }
                return resourceMan;
            }
        }
        
        internal static global::System.Drawing.Bitmap SpostaModulo_rollOver_ {
            get {
                return ((global::System.Drawing.Bitmap)(ResourceManager.GetObject("SpostaModulo_rollOver_", null)));
            }
        }
    }
}
