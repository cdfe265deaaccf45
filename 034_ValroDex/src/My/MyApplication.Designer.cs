namespace ValroDex.My {
    using System.ComponentModel;
    
    
    /// <summary>
    /// Provides a model for an application&apos;s object.
    /// </summary>

    [EditorBrowsable(EditorBrowsableState.Never)]
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("MyTemplate", "8.0.0.0")]
    internal class MyApplication : global::Microsoft.VisualBasic.ApplicationServices.ConsoleApplicationBase {
        
        public MyApplication() {
        }
    }
}
