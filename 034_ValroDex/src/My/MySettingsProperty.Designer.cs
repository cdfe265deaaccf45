namespace ValroDex.My {
    using System.Diagnostics;
    using Microsoft.VisualBasic;
    
    
    [global::Microsoft.VisualBasic.HideModuleName()]
    [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
    internal sealed class MySettingsProperty {
        
        [global::System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")]
        internal static global::ValroDex.My.MySettings Settings {
            get {
                            return global::ValroDex.My.MySettings.Default;
                    }
        }
    }
}
