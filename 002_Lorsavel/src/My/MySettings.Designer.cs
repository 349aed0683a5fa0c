using System.ComponentModel;
using System.Configuration;
using System.Diagnostics;
using System.CodeDom.Compiler;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace Lorsavel.My {
    [EditorBrowsable(EditorBrowsableState.Advanced)]
    [GeneratedCode("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "8.0.0.0")]
    internal sealed class MySettings : ApplicationSettingsBase {
        // Fields
        private static MySettings defaultInstance = ((MySettings)SettingsBase.Synchronized(new MySettings()));

        // Constructors
        [DebuggerNonUserCode]
        public MySettings() { }

        // Properties
        public static MySettings Default {
            get { return defaultInstance; }
        }
    }
}
