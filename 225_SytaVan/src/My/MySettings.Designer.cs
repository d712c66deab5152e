namespace SytaVan.My
{
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "8.0.0.0")]
    [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
    sealed partial class MySettings : global::System.Configuration.ApplicationSettingsBase
    {
        static MySettings defaultInstance = ((MySettings)(global::System.Configuration.ApplicationSettingsBase.Synchronized(new MySettings())));
        [global::System.Diagnostics.DebuggerNonUserCode()]
        public MySettings() : base()
        {
        }
        public static MySettings Default
        {
            get
            {
                return defaultInstance;
            }
        }
    }
}
